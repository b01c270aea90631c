Imports Tortenix.Core 
Imports Tortenix.Core.ViewModels 
Imports Zendevio.ViewModels 
Imports Tortenix.Xperios.DataProxy 
Imports Zendevio.Models 
Imports Tortenix.Xperios.ClientServices 
Imports Tortenix.Xperios.Shared.ViewModels 
Imports Tortenix.Xperios.Models 

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' The six status flags below go straight through UserCodeCheckVisibility with no check on a
    ''' value, so Visible and VisibleNotInDesignMode both show the flag in every view mode. Any
    ''' result the Select does not list falls to Case Else and hides the flag, so a new enum member
    ''' stays hidden until it is added here.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Evaluating_Visible As Boolean
        Get
            ' The key passed in must match the property name without the _Visible suffix, because
            ' that is the name user code checks against.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Status_Evaluating_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Status_Evaluating_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    ProgressedFrom_Status_Evaluating_Visible = True
                ' Hidden is the fallback so that an unexpected visibility result never exposes a
                ' field.
                Case Else
                    ProgressedFrom_Status_Evaluating_Visible = False
            End Select
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Status_ModificationRequested_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Status_ModificationRequested_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    ProgressedFrom_Status_ModificationRequested_Visible = True
                Case Else
                    ProgressedFrom_Status_ModificationRequested_Visible = False
            End Select
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_Status_Offered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Status_Offered_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Status_Offered_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    ProgressedFrom_Status_Offered_Visible = True
                Case Else
                    ProgressedFrom_Status_Offered_Visible = False
            End Select
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Status_RequestedCancellation_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Status_RequestedCancellation_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    ProgressedFrom_Status_RequestedCancellation_Visible = True
                Case Else
                    ProgressedFrom_Status_RequestedCancellation_Visible = False
            End Select
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_Status_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Status_ValidationRequired_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Status_ValidationRequired_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    ProgressedFrom_Status_ValidationRequired_Visible = True
                Case Else
                    ProgressedFrom_Status_ValidationRequired_Visible = False
            End Select
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_Status_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Status_Waiting_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Status_Waiting_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    ProgressedFrom_Status_Waiting_Visible = True
                Case Else
                    ProgressedFrom_Status_Waiting_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This property reads tblHire.Tags from the earlier hire and carries a 4000-character limit
    ''' for editors. It is read-only here because it shows the record this hire was progressed from.
    ''' </summary>
    <VSEditor("tblHire", "Tags", maxlength:=4000)>
    Public ReadOnly Property ProgressedFrom_Tags As String
        Get
            ' The design-mode check runs before ProgressedFrom_HireLK is touched, so the designer
            ' gets a sample text without loading any record.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"

            ' The null-conditional yields Nothing when no earlier hire is linked, and Nothing is
            ' passed on to the caller unchanged.
            Return ProgressedFrom_HireLK?.Tags
        End Get
    End Property

    ''' <summary>
    ''' A user-code label takes precedence over the localised one. The language lookup runs only
    ''' when UserGetLabelDsc returns False, and its second argument is the English default used when
    ''' the "Tags" key has no translation.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Tags_Label As String
        Get
            ' This starts empty so that the ByRef argument always has a value, even if user code
            ' leaves it unset.
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_Tags", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' In Form view, VisibleNotInDesignMode also hides the field when it has nothing to show. Every
    ''' other view mode keeps the field so that columns stay aligned across rows.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Tags_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Tags_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' In Visual Basic, = treats Nothing and "" as equal, so a missing earlier
                        ' hire and blank tags both hide the field.
                        If ProgressedFrom_Tags = "" Then
                            ProgressedFrom_Tags_Visible = False
                        Else
                            ProgressedFrom_Tags_Visible = True
                        End If
                    Else
                        ProgressedFrom_Tags_Visible = True
                    End If

                Case Else
                    ProgressedFrom_Tags_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This returns the pupil on the earlier hire as a nullable Guid, so that "no earlier hire" or
    ''' "no pupil" stays distinct from a real id.
    ''' </summary>
    <VSEditor("tblHire", "PupilID")>
    Public ReadOnly Property ProgressedFrom_PupilID As Guid?
        Get
            ' A design-mode placeholder lets the designer bind without a loaded record.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' This is Nothing when ProgressedFrom_HireLK is Nothing, which the visibility rule
            ' below relies on.
            Return ProgressedFrom_HireLK?.PupilID
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_PupilID_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_PupilID", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' The Guid-backed fields use Is Nothing as their emptiness test, so in Form view they are
    ''' hidden only when there is no value at all.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_PupilID_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_PupilID_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' Is Nothing is required here; = against a nullable Guid would give
                        ' Nothing rather than False, and the check would not behave as a plain
                        ' test.
                        If ProgressedFrom_PupilID Is Nothing Then
                            ProgressedFrom_PupilID_Visible = False
                        Else
                            ProgressedFrom_PupilID_Visible = True
                        End If
                    Else
                        ProgressedFrom_PupilID_Visible = True
                    End If

                Case Else
                    ProgressedFrom_PupilID_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no empty state, so their Form-view rule does not depend on the value.
    ''' </summary>
    <VSEditor("tblHire", "LinkedHire")>
    Public ReadOnly Property ProgressedFrom_LinkedHire As Boolean
        Get
            ' False is the design-mode sample for every Boolean field in this class.
            If Bootstrapper.IsDesignMode Then Return False

            Return ProgressedFrom_HireLK?.LinkedHire
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LinkedHire_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_LinkedHire", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("LinkedHire", "Linked Hire")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Both ViewMode branches set True, so VisibleNotInDesignMode shows this flag whatever its
    ''' value. A value-based rule would go in the Form branch, as it does for Tags.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LinkedHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_LinkedHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_LinkedHire_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_LinkedHire_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ProgressedFrom_LinkedHire_Visible = True
                    Else
                        ProgressedFrom_LinkedHire_Visible = True
                    End If

                Case Else
                    ProgressedFrom_LinkedHire_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This shows whether resources were assigned on the earlier hire; it is read-only and mirrors
    ''' tblHire.ResourcesAssigned.
    ''' </summary>
    <VSEditor("tblHire", "ResourcesAssigned")>
    Public ReadOnly Property ProgressedFrom_ResourcesAssigned As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return ProgressedFrom_HireLK?.ResourcesAssigned
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ResourcesAssigned_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_ResourcesAssigned", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ResourcesAssigned", "Resources Assigned")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' This follows the same pattern as LinkedHire: a False flag is still shown, so users see the
    ''' value explicitly.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ResourcesAssigned_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ResourcesAssigned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_ResourcesAssigned_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_ResourcesAssigned_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ProgressedFrom_ResourcesAssigned_Visible = True
                    Else
                        ProgressedFrom_ResourcesAssigned_Visible = True
                    End If

                Case Else
                    ProgressedFrom_ResourcesAssigned_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The academic year is held as a Guid reference, not a year number, so its emptiness test is
    ''' Is Nothing.
    ''' </summary>
    <VSEditor("tblHire", "AcademicYear")>
    Public ReadOnly Property ProgressedFrom_AcademicYear As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ProgressedFrom_HireLK?.AcademicYear
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AcademicYear_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_AcademicYear", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' In Form view the field is hidden when the earlier hire has no academic year or when no
    ''' earlier hire exists.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_AcademicYear_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_AcademicYear_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If ProgressedFrom_AcademicYear Is Nothing Then
                            ProgressedFrom_AcademicYear_Visible = False
                        Else
                            ProgressedFrom_AcademicYear_Visible = True
                        End If
                    Else
                        ProgressedFrom_AcademicYear_Visible = True
                    End If

                Case Else
                    ProgressedFrom_AcademicYear_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 1 to Term 6 invoice line ids repeat one shape. The property name, the VSEditor column
    ''' and the keys passed to UserGetLabelDsc and UserCodeCheckVisibility must all carry the same
    ''' term number, or overrides will apply to the wrong term.
    ''' </summary>
    <VSEditor("tblHire", "Term1InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ProgressedFrom_HireLK?.Term1InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_Term1InvoiceLineID", strLabel) = False Then
                ' The first argument is the translation key. The second is shown as-is when no
                ' translation exists, so any change to it changes the visible text.
                strLabel = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1Invoice Line ID")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' A term with no invoice line is hidden in Form view; list views show it anyway.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Term1InvoiceLineID_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Term1InvoiceLineID_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If ProgressedFrom_Term1InvoiceLineID Is Nothing Then
                            ProgressedFrom_Term1InvoiceLineID_Visible = False
                        Else
                            ProgressedFrom_Term1InvoiceLineID_Visible = True
                        End If
                    Else
                        ProgressedFrom_Term1InvoiceLineID_Visible = True
                    End If

                Case Else
                    ProgressedFrom_Term1InvoiceLineID_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 2 follows the Term 1 pattern, reading Term2InvoiceLineID from the earlier hire.
    ''' </summary>
    <VSEditor("tblHire", "Term2InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ProgressedFrom_HireLK?.Term2InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_Term2InvoiceLineID", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2Invoice Line ID")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Term2InvoiceLineID_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Term2InvoiceLineID_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If ProgressedFrom_Term2InvoiceLineID Is Nothing Then
                            ProgressedFrom_Term2InvoiceLineID_Visible = False
                        Else
                            ProgressedFrom_Term2InvoiceLineID_Visible = True
                        End If
                    Else
                        ProgressedFrom_Term2InvoiceLineID_Visible = True
                    End If

                Case Else
                    ProgressedFrom_Term2InvoiceLineID_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 3 follows the Term 1 pattern, reading Term3InvoiceLineID from the earlier hire.
    ''' </summary>
    <VSEditor("tblHire", "Term3InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ProgressedFrom_HireLK?.Term3InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_Term3InvoiceLineID", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3Invoice Line ID")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Term3InvoiceLineID_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Term3InvoiceLineID_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If ProgressedFrom_Term3InvoiceLineID Is Nothing Then
                            ProgressedFrom_Term3InvoiceLineID_Visible = False
                        Else
                            ProgressedFrom_Term3InvoiceLineID_Visible = True
                        End If
                    Else
                        ProgressedFrom_Term3InvoiceLineID_Visible = True
                    End If

                Case Else
                    ProgressedFrom_Term3InvoiceLineID_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 4 follows the Term 1 pattern, reading Term4InvoiceLineID from the earlier hire.
    ''' </summary>
    <VSEditor("tblHire", "Term4InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ProgressedFrom_HireLK?.Term4InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_Term4InvoiceLineID", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4Invoice Line ID")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Term4InvoiceLineID_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Term4InvoiceLineID_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If ProgressedFrom_Term4InvoiceLineID Is Nothing Then
                            ProgressedFrom_Term4InvoiceLineID_Visible = False
                        Else
                            ProgressedFrom_Term4InvoiceLineID_Visible = True
                        End If
                    Else
                        ProgressedFrom_Term4InvoiceLineID_Visible = True
                    End If

                Case Else
                    ProgressedFrom_Term4InvoiceLineID_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 5 follows the Term 1 pattern, reading Term5InvoiceLineID from the earlier hire.
    ''' </summary>
    <VSEditor("tblHire", "Term5InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ProgressedFrom_HireLK?.Term5InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_Term5InvoiceLineID", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5Invoice Line ID")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Term5InvoiceLineID_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Term5InvoiceLineID_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If ProgressedFrom_Term5InvoiceLineID Is Nothing Then
                            ProgressedFrom_Term5InvoiceLineID_Visible = False
                        Else
                            ProgressedFrom_Term5InvoiceLineID_Visible = True
                        End If
                    Else
                        ProgressedFrom_Term5InvoiceLineID_Visible = True
                    End If

                Case Else
                    ProgressedFrom_Term5InvoiceLineID_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 6 follows the Term 1 pattern, reading Term6InvoiceLineID from the earlier hire.
    ''' </summary>
    <VSEditor("tblHire", "Term6InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ProgressedFrom_HireLK?.Term6InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_Term6InvoiceLineID", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6Invoice Line ID")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_Term6InvoiceLineID_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_Term6InvoiceLineID_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If ProgressedFrom_Term6InvoiceLineID Is Nothing Then
                            ProgressedFrom_Term6InvoiceLineID_Visible = False
                        Else
                            ProgressedFrom_Term6InvoiceLineID_Visible = True
                        End If
                    Else
                        ProgressedFrom_Term6InvoiceLineID_Visible = True
                    End If

                Case Else
                    ProgressedFrom_Term6InvoiceLineID_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This records whether delivery was offered on the earlier hire; it pairs with
    ''' DeliveryRequired and DeliveryAmt below.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryOffered")>
    Public ReadOnly Property ProgressedFrom_DeliveryOffered As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return ProgressedFrom_HireLK?.DeliveryOffered
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DeliveryOffered_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_DeliveryOffered", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DeliveryOffered", "Delivery Offered")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' This flag shows in every view mode under VisibleNotInDesignMode, so an unoffered delivery
    ''' still appears as False.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DeliveryOffered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DeliveryOffered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_DeliveryOffered_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_DeliveryOffered_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ProgressedFrom_DeliveryOffered_Visible = True
                    Else
                        ProgressedFrom_DeliveryOffered_Visible = True
                    End If

                Case Else
                    ProgressedFrom_DeliveryOffered_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This records whether the earlier hire needed delivery and is read from
    ''' tblHire.DeliveryRequired.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryRequired")>
    Public ReadOnly Property ProgressedFrom_DeliveryRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return ProgressedFrom_HireLK?.DeliveryRequired
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DeliveryRequired_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_DeliveryRequired", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DeliveryRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DeliveryRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_DeliveryRequired_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_DeliveryRequired_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ProgressedFrom_DeliveryRequired_Visible = True
                    Else
                        ProgressedFrom_DeliveryRequired_Visible = True
                    End If

                Case Else
                    ProgressedFrom_DeliveryRequired_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The amount is a Decimal, so currency values keep exact pennies rather than binary rounding.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryAmt")>
    Public ReadOnly Property ProgressedFrom_DeliveryAmt As Decimal
        Get
            ' 1.0 gives the designer a non-zero amount, so formatted and Form-view layouts can be
            ' previewed.
            If Bootstrapper.IsDesignMode Then Return 1.0

            Return ProgressedFrom_HireLK?.DeliveryAmt
        End Get
    End Property

    ''' <summary>
    ''' A user-code format wins. Otherwise "{0:c}" uses the current culture's currency format; for
    ''' example, 12.5 becomes "£12.50" under en-GB and "$12.50" under en-US.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DeliveryAmt_Formatted As String
        Get
            ' This starts empty so that the ByRef argument has a defined value before user code
            ' runs.
            Dim strFormatted As String = ""

            If UserGetFormattedValue("ProgressedFrom_DeliveryAmt", strFormatted) = False Then
                ' This reads ProgressedFrom_DeliveryAmt rather than the record, so the design-mode
                ' sample is formatted as well.
                strFormatted = String.Format("{0:c}", ProgressedFrom_DeliveryAmt)
            End If

            Return strFormatted
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DeliveryAmt_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_DeliveryAmt", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DeliveryAmt", "Delivery Amt")
            End If

            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' In Form view a zero amount is hidden, but negative amounts still show, because only = 0 is
    ''' tested.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DeliveryAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DeliveryAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_DeliveryAmt_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_DeliveryAmt_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        ' Zero is the emptiness test for amounts, so a genuine zero charge cannot
                        ' be told apart from no charge in Form view.
                        If ProgressedFrom_DeliveryAmt = 0 Then
                            ProgressedFrom_DeliveryAmt_Visible = False
                        Else
                            ProgressedFrom_DeliveryAmt_Visible = True
                        End If
                    Else
                        ProgressedFrom_DeliveryAmt_Visible = True
                    End If

                Case Else
                    ProgressedFrom_DeliveryAmt_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the delivery VAT as a money value, not a rate, which is why it is formatted as
    ''' currency.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryVATValue")>
    Public ReadOnly Property ProgressedFrom_DeliveryVATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0

            Return ProgressedFrom_HireLK?.DeliveryVATValue
        End Get
    End Property

    ''' <summary>
    ''' This uses the same precedence as DeliveryAmt: user-code formatting first, then the culture
    ''' currency format, so 2.5 shows as "£2.50" under en-GB.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DeliveryVATValue_Formatted As String
        Get
            Dim strFormatted As String = ""

            If UserGetFormattedValue("ProgressedFrom_DeliveryVATValue", strFormatted) = False Then
                strFormatted = String.Format("{0:c}", ProgressedFrom_DeliveryVATValue)
            End If

            Return strFormatted
        End Get
    End Property

    ''' <summary>
    ''' The key and default follow the column name. Changing the default text changes what users see
    ''' wherever no translation is present.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DeliveryVATValue_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_DeliveryVATValue", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DeliveryVATValue", "Delivery VATValue")
            End If

            Return strLabel
        End Get
    End Property

End Class
