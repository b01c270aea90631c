' Exposes the fields of the hire record linked to a resource assignment as read-only view-model
' properties. Each field comes with a display label, a visibility flag and, for the single-letter
' status, a formatted description and one visibility flag per status option. Every value getter
' reads the object from HireID_HireLK on each call, returns placeholder data in design mode, and
' returns Nothing when no hire is linked. Label getters try UserGetLabelDsc first and fall back to
' XperiosLanguage with an English default. Visibility getters let UserCodeCheckVisibility force
' Hide or Show; when it gives Notspecified, list view hides empty optional values and other view
' modes show them.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class ResourceAssignmentViewModel


    Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' Label text comes from UserGetLabelDsc when it returns True and fills strResult. Otherwise
    ''' the language string keyed "Narrative" is used, with "Narrative" as the fallback. Every
    ''' _Label property below repeats this order, so a user-supplied label is never replaced by the
    ''' language table.
    ''' </summary>
    ReadOnly Property HireID_Narrative_Label As String
        Get
            ' Starts as "" so strResult has a defined value before the hook is asked to fill it.
            Dim strResult = ""
            If UserGetLabelDsc("HireID_Narrative", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' A three-way decision. The user hook can force the field hidden or shown; only when it has no
    ''' opinion does ViewMode decide.
    ''' </summary>
    ReadOnly Property HireID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In list view an unset narrative hides the column. VB compares a Nothing
                        ' string as equal to "", so a missing value and an empty value both give
                        ' False here.
                        Case ViewModeEnum.List : Return HireID_Narrative <> ""
                    End Select
                    ' Any view mode other than List falls out of the inner Select and shows the
                    ' field even when its value is empty.
                    Return True
            End Select
            ' Reached only when the hook returns an enum value other than Hide, Show or
            ' Notspecified; such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Binds to the Status column of tblHire with a one-character limit, which matches the
    ''' single-letter codes decoded by HireID_Status_Formatted.
    ''' </summary>
    <VSEditor("tblHire", "Status", MaxLength:=1)>
    Public ReadOnly Property HireID_Status As String
        Get
            ' In the designer there is no hire to look up, so a sample code is returned; "A"
            ' decodes to "Active" in the formatter.
            If Bootstrapper.IsDesignMode Then
                Return "A"
            End If

            ' The lookup is read again on every access and nothing is cached here, so the value
            ' follows whatever hire HireID_HireLK currently returns.
            Dim objLKObject = HireID_HireLK
            ' No linked hire gives Nothing. The formatter turns that into "", and the list-view
            ' visibility check treats it as empty.
            If objLKObject Is Nothing Then Return Nothing

            Return objLKObject.Status

        End Get
    End Property

    ''' <summary>
    ''' Turns the stored status code into display text. A user hook can supply the text; otherwise a
    ''' fixed code table is used.
    ''' </summary>
    ReadOnly Property HireID_Status_Formatted As String
        Get
            Dim strResult = ""
            ' When UserGetFormattedValue returns True, its text is kept and the built-in table
            ' below is skipped entirely.
            If UserGetFormattedValue("HireID_Status", strResult) = False Then
                ' A missing status, for example when no hire is linked, shows as blank rather than
                ' reaching the Select.
                If HireID_Status Is Nothing Then
                    strResult = ""
                Else
                    ' Codes are matched as whole strings. For example, "O" yields "Offered" and
                    ' "W" yields "Waiting List", while a value such as "X" or "OO" falls through
                    ' to Case Else.
                    Select Case HireID_Status
                        Case "A" : strResult = "Active"
                        Case "C" : strResult = "Cancelled Application"
                        Case "D" : strResult = "Offer Declined"
                        Case "E" : strResult = "Evaluating"
                        Case "L" : strResult = "Considering"
                        Case "M" : strResult = "Modification Requested"
                        Case "O" : strResult = "Offered"
                        Case "R" : strResult = "RequestedCancellation"
                        Case "V" : strResult = "Validation Required"
                        Case "W" : strResult = "Waiting List"
                        ' An unrecognised code shows as blank, not as the raw letter, so a status
                        ' outside the table looks the same as no status.
                        Case Else : strResult = ""
                    End Select

                End If
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-language order as the other labels, using the key "Status" with "Status"
    ''' as the default text.
    ''' </summary>
    ReadOnly Property HireID_Status_Label As String
        Get
            Dim strResult = ""
            If UserGetLabelDsc("HireID_Status", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Follows the field visibility pattern, testing the raw code rather than the formatted text
    ''' for emptiness.
    ''' </summary>
    ReadOnly Property HireID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' With no hire linked, HireID_Status is Nothing; because Nothing <> "" is
                        ' False in VB, the column is hidden in list view.
                        Case ViewModeEnum.List : Return HireID_Status <> ""
                    End Select
                    Return True
            End Select
            ' Only an enum value outside the three handled cases reaches here and hides the field.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Unlike the field-level flags, these per-option flags ignore ViewMode. Notspecified counts as
    ''' visible, so an option is hidden only when the hook returns Hide or a value outside the three
    ''' handled.
    ''' </summary>
    ReadOnly Property HireID_Status_Active_Visible As Boolean
        Get
            ' The hook result is stored once and then compared, so UserCodeCheckVisibility runs a
            ' single time per read instead of once per test.
            Dim eVis = UserCodeCheckVisibility("HireID_Status_Active")
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            ' Absence of a user rule shows the option by default.
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return True

            ' Reached only for an enum value other than Hide, Show or Notspecified.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Each option flag asks the hook under its own key, so hiding this option does not affect the
    ''' other options or the HireID_Status field itself.
    ''' </summary>
    ReadOnly Property HireID_Status_Cancelled_Visible As Boolean
        Get
            ' Uses the key "HireID_Status_Cancelled"; a user rule must use this exact key to
            ' change the result.
            Dim eVis = UserCodeCheckVisibility("HireID_Status_Cancelled")
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return True

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same decision order as the other option flags: Hide gives False, Show and Notspecified give
    ''' True.
    ''' </summary>
    ReadOnly Property HireID_Status_OfferDeclined_Visible As Boolean
        Get
            Dim eVis = UserCodeCheckVisibility("HireID_Status_OfferDeclined")
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return True

            Return False
        End Get
    End Property

    ReadOnly Property HireID_Status_Evaluating_Visible As Boolean
        Get
            ' Looked up under "HireID_Status_Evaluating"; the hook result alone decides, with no
            ' dependence on the current status value.
            Dim eVis = UserCodeCheckVisibility("HireID_Status_Evaluating")
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return True

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visible unless the hook returns Hide or an unhandled enum value.
    ''' </summary>
    ReadOnly Property HireID_Status_Considering_Visible As Boolean
        Get
            Dim eVis = UserCodeCheckVisibility("HireID_Status_Considering")
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return True

            Return False
        End Get
    End Property

    ReadOnly Property HireID_Status_ModificationRequested_Visible As Boolean
        Get
            ' Uses the key "HireID_Status_ModificationRequested"; the result does not depend on
            ' which code HireID_Status currently holds.
            Dim eVis = UserCodeCheckVisibility("HireID_Status_ModificationRequested")
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return True

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the other option flags: visible by default, hidden only by an
    ''' explicit Hide.
    ''' </summary>
    ReadOnly Property HireID_Status_Offered_Visible As Boolean
        Get
            Dim eVis = UserCodeCheckVisibility("HireID_Status_Offered")
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return True

            Return False
        End Get
    End Property

    ReadOnly Property HireID_Status_RequestedCancellation_Visible As Boolean
        Get
            ' Looked up under "HireID_Status_RequestedCancellation"; no view-mode check applies.
            Dim eVis = UserCodeCheckVisibility("HireID_Status_RequestedCancellation")
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return True

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the other option flags: visible by default, hidden only by an
    ''' explicit Hide.
    ''' </summary>
    ReadOnly Property HireID_Status_ValidationRequired_Visible As Boolean
        Get
            Dim eVis = UserCodeCheckVisibility("HireID_Status_ValidationRequired")
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return True

            Return False
        End Get
    End Property

    ReadOnly Property HireID_Status_Waiting_Visible As Boolean
        Get
            ' The key is "HireID_Status_Waiting", which is shorter than the "Waiting List" text
            ' the formatter shows; a user rule must match this key exactly.
            Dim eVis = UserCodeCheckVisibility("HireID_Status_Waiting")
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Hide Then Return False
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Show Then Return True
            If eVis = TortenixCoreEnums.CheckVisibilityEnum.Notspecified Then Return True

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Binds to the Tags column of tblHire with a 4000-character limit.
    ''' </summary>
    <VSEditor("tblHire", "Tags", MaxLength:=4000)>
    Public ReadOnly Property HireID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns visible sample text so the designer shows a non-empty value;
                ' at run time the text comes only from the hire.
                Return "(Tags Value)"
            End If

            Dim objLKObject = HireID_HireLK
            ' No linked hire gives Nothing, which list-view visibility treats the same as empty
            ' tags.
            If objLKObject Is Nothing Then Return Nothing

            Return objLKObject.Tags

        End Get
    End Property

    ''' <summary>
    ''' Same override-then-language order as the other labels, with "Tags" as both key and default
    ''' text.
    ''' </summary>
    ReadOnly Property HireID_Tags_Label As String
        Get
            Dim strResult = ""
            If UserGetLabelDsc("HireID_Tags", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return strResult
        End Get
    End Property

    ReadOnly Property HireID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In list view, both Nothing and "" hide the tags column, since VB
                        ' compares them as equal.
                        Case ViewModeEnum.List : Return HireID_Tags <> ""
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' A nullable Guid, so "no value" is carried by HasValue rather than by an empty string.
    ''' </summary>
    <VSEditor("tblHire", "PupilID")>
    Public ReadOnly Property HireID_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed Guid so HasValue is True and the field appears in
                ' the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim objLKObject = HireID_HireLK
            ' Returning Nothing from a Guid? getter gives a nullable with HasValue False.
            If objLKObject Is Nothing Then Return Nothing

            Return objLKObject.PupilID

        End Get
    End Property

    ''' <summary>
    ''' Same override-then-language order as the other labels; the default text "Pupil ID" is
    ''' spaced, while the key "PupilID" is not.
    ''' </summary>
    ReadOnly Property HireID_PupilID_Label As String
        Get
            Dim strResult = ""
            If UserGetLabelDsc("HireID_PupilID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return strResult
        End Get
    End Property

    ReadOnly Property HireID_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Emptiness for a nullable Guid is tested with HasValue, so a missing hire
                        ' or a null PupilID hides the column in list view.
                        Case ViewModeEnum.List : Return HireID_PupilID.HasValue
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A plain Boolean, so unlike the Guid? and String fields it cannot represent "no hire".
    ''' </summary>
    <VSEditor("tblHire", "LinkedHire")>
    Public ReadOnly Property HireID_LinkedHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows the flag as unset.
                Return False
            End If

            Dim objLKObject = HireID_HireLK
            ' Nothing converted to Boolean is False, so a missing hire reads the same as a hire
            ' whose LinkedHire flag is False.
            If objLKObject Is Nothing Then Return Nothing

            Return objLKObject.LinkedHire

        End Get
    End Property


    ''' <summary>
    ''' Same override-then-language order as the other labels, with "Linked Hire" as the default
    ''' text.
    ''' </summary>
    ReadOnly Property HireID_LinkedHire_Label As String
        Get
            Dim strResult = ""
            If UserGetLabelDsc("HireID_LinkedHire", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("LinkedHire", "Linked Hire")
            End If
            Return strResult
        End Get
    End Property

    ReadOnly Property HireID_LinkedHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_LinkedHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The Case Else shows the field in every view mode, list included, when
                        ' the hook has no opinion; a Boolean has no empty state for list view to
                        ' test.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same shape as HireID_LinkedHire: a Boolean column of tblHire with no null state.
    ''' </summary>
    <VSEditor("tblHire", "ResourcesAssigned")>
    Public ReadOnly Property HireID_ResourcesAssigned As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim objLKObject = HireID_HireLK
            ' A missing hire converts to False, the same result as an unset flag.
            If objLKObject Is Nothing Then Return Nothing

            Return objLKObject.ResourcesAssigned

        End Get
    End Property


    ''' <summary>
    ''' Same override-then-language order as the other labels, with "Resources Assigned" as the
    ''' default text.
    ''' </summary>
    ReadOnly Property HireID_ResourcesAssigned_Label As String
        Get
            Dim strResult = ""
            If UserGetLabelDsc("HireID_ResourcesAssigned", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ResourcesAssigned", "Resources Assigned")
            End If
            Return strResult
        End Get
    End Property

    ReadOnly Property HireID_ResourcesAssigned_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ResourcesAssigned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Shown in every view mode unless the hook returns Hide or an unhandled
                        ' value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid read from the hire's AcademicYear, so list visibility tests HasValue.
    ''' </summary>
    <VSEditor("tblHire", "AcademicYear")>
    Public ReadOnly Property HireID_AcademicYear As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode gives a value so HasValue is True in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim objLKObject = HireID_HireLK
            ' No linked hire gives a Guid? without a value.
            If objLKObject Is Nothing Then Return Nothing

            Return objLKObject.AcademicYear

        End Get
    End Property

    ''' <summary>
    ''' Same override-then-language order as the other labels, with "Academic Year" as the default
    ''' text.
    ''' </summary>
    ReadOnly Property HireID_AcademicYear_Label As String
        Get
            Dim strResult = ""
            If UserGetLabelDsc("HireID_AcademicYear", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return strResult
        End Get
    End Property

    ReadOnly Property HireID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In list view the column shows only when the hire has an academic year
                        ' set.
                        Case ViewModeEnum.List : Return HireID_AcademicYear.HasValue
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The first of six term invoice line properties. Each reads its own TermNInvoiceLineID from
    ''' the hire and otherwise follows the same nullable-Guid pattern.
    ''' </summary>
    <VSEditor("tblHire", "Term1InvoiceLineID")>
    Public ReadOnly Property HireID_Term1InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim objLKObject = HireID_HireLK
            If objLKObject Is Nothing Then Return Nothing

            ' Passes through whatever the hire holds, including a null term line.
            Return objLKObject.Term1InvoiceLineID

        End Get
    End Property

    ''' <summary>
    ''' Same override-then-language order as the other labels, with "Term 1 Invoice Line ID" as the
    ''' default text.
    ''' </summary>
    ReadOnly Property HireID_Term1InvoiceLineID_Label As String
        Get
            Dim strResult = ""
            If UserGetLabelDsc("HireID_Term1InvoiceLineID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If
            Return strResult
        End Get
    End Property

    ReadOnly Property HireID_Term1InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' An invoice line ID that is not set hides the column only in list view;
                        ' other modes still show it.
                        Case ViewModeEnum.List : Return HireID_Term1InvoiceLineID.HasValue
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as term 1, reading Term2InvoiceLineID.
    ''' </summary>
    <VSEditor("tblHire", "Term2InvoiceLineID")>
    Public ReadOnly Property HireID_Term2InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim objLKObject = HireID_HireLK
            If objLKObject Is Nothing Then Return Nothing

            Return objLKObject.Term2InvoiceLineID

        End Get
    End Property

    ReadOnly Property HireID_Term2InvoiceLineID_Label As String
        Get
            Dim strResult = ""
            ' Same override-then-language order, with "Term 2 Invoice Line ID" as the default
            ' text.
            If UserGetLabelDsc("HireID_Term2InvoiceLineID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If
            Return strResult
        End Get
    End Property

    ReadOnly Property HireID_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In list view the column shows only when the term 2 line ID has a value.
                        Case ViewModeEnum.List : Return HireID_Term2InvoiceLineID.HasValue
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as term 1, reading Term3InvoiceLineID.
    ''' </summary>
    <VSEditor("tblHire", "Term3InvoiceLineID")>
    Public ReadOnly Property HireID_Term3InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim objLKObject = HireID_HireLK
            If objLKObject Is Nothing Then Return Nothing

            Return objLKObject.Term3InvoiceLineID

        End Get
    End Property

    ReadOnly Property HireID_Term3InvoiceLineID_Label As String
        Get
            Dim strResult = ""
            If UserGetLabelDsc("HireID_Term3InvoiceLineID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If
            Return strResult
        End Get
    End Property

    ReadOnly Property HireID_Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In list view the column shows only when the term 3 line ID has a value.
                        Case ViewModeEnum.List : Return HireID_Term3InvoiceLineID.HasValue
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as term 1, reading Term4InvoiceLineID.
    ''' </summary>
    <VSEditor("tblHire", "Term4InvoiceLineID")>
    Public ReadOnly Property HireID_Term4InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim objLKObject = HireID_HireLK
            If objLKObject Is Nothing Then Return Nothing

            Return objLKObject.Term4InvoiceLineID

        End Get
    End Property

    ReadOnly Property HireID_Term4InvoiceLineID_Label As String
        Get
            Dim strResult = ""
            If UserGetLabelDsc("HireID_Term4InvoiceLineID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If
            Return strResult
        End Get
    End Property

    ReadOnly Property HireID_Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In list view the column shows only when the term 4 line ID has a value.
                        Case ViewModeEnum.List : Return HireID_Term4InvoiceLineID.HasValue
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as term 1, reading Term5InvoiceLineID.
    ''' </summary>
    <VSEditor("tblHire", "Term5InvoiceLineID")>
    Public ReadOnly Property HireID_Term5InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim objLKObject = HireID_HireLK
            If objLKObject Is Nothing Then Return Nothing

            Return objLKObject.Term5InvoiceLineID

        End Get
    End Property

    ReadOnly Property HireID_Term5InvoiceLineID_Label As String
        Get
            Dim strResult = ""
            If UserGetLabelDsc("HireID_Term5InvoiceLineID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If
            Return strResult
        End Get
    End Property

    ReadOnly Property HireID_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In list view the column shows only when the term 5 line ID has a value.
                        Case ViewModeEnum.List : Return HireID_Term5InvoiceLineID.HasValue
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as term 1, reading Term6InvoiceLineID; this is the last of the term invoice
    ''' line properties.
    ''' </summary>
    <VSEditor("tblHire", "Term6InvoiceLineID")>
    Public ReadOnly Property HireID_Term6InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim objLKObject = HireID_HireLK
            If objLKObject Is Nothing Then Return Nothing

            Return objLKObject.Term6InvoiceLineID

        End Get
    End Property

    ReadOnly Property HireID_Term6InvoiceLineID_Label As String
        Get
            Dim strResult = ""
            If UserGetLabelDsc("HireID_Term6InvoiceLineID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If
            Return strResult
        End Get
    End Property

    ReadOnly Property HireID_Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In list view the column shows only when the term 6 line ID has a value.
                        Case ViewModeEnum.List : Return HireID_Term6InvoiceLineID.HasValue
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag from tblHire; like the other Boolean fields, it has no null state.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryOffered")>
    Public ReadOnly Property HireID_DeliveryOffered As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim objLKObject = HireID_HireLK
            ' Nothing becomes False, so a missing hire reads as delivery not offered.
            If objLKObject Is Nothing Then Return Nothing

            Return objLKObject.DeliveryOffered

        End Get
    End Property


    ReadOnly Property HireID_DeliveryOffered_Label As String
        Get
            Dim strResult = ""
            If UserGetLabelDsc("HireID_DeliveryOffered", strResult) = False Then
                ' Same override-then-language order, with "Delivery Offered" as the default text.
                strResult = XperiosLanguage.GetLanguageString("DeliveryOffered", "Delivery Offered")
            End If
            Return strResult
        End Get
    End Property

    ReadOnly Property HireID_DeliveryOffered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_DeliveryOffered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Shown in every view mode when the hook has no rule, because a Boolean is
                        ' never empty.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean pattern as HireID_DeliveryOffered, reading DeliveryRequired.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryRequired")>
    Public ReadOnly Property HireID_DeliveryRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim objLKObject = HireID_HireLK
            ' A missing hire converts to False, matching an unset flag.
            If objLKObject Is Nothing Then Return Nothing

            Return objLKObject.DeliveryRequired

        End Get
    End Property


    ReadOnly Property HireID_DeliveryRequired_Label As String
        Get
            Dim strResult = ""
            If UserGetLabelDsc("HireID_DeliveryRequired", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
            End If
            Return strResult
        End Get
    End Property

    ReadOnly Property HireID_DeliveryRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_DeliveryRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Shown in every view mode unless the hook returns Hide or an unhandled
                        ' enum value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean column of tblHire; no label or visibility companion for it is declared in this
    ''' part of the class.
    ''' </summary>
    <VSEditor("tblHire", "DepositRequired")>
    Public ReadOnly Property HireID_DepositRequired As Boolean
        Get
            ' Design mode shows the flag as unset.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim objLKObject = HireID_HireLK
            ' Nothing converts to False, so a missing hire reads as no deposit required.
            If objLKObject Is Nothing Then Return Nothing

            Return objLKObject.DepositRequired

        End Get
    End Property

End Class
