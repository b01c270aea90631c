' Exposes the linked pupil's record on the activity plan view model as read-only properties, so a
' view can bind pupil details next to the plan's own fields. Each value is read through
' PupilID_PupilLK, the looked-up pupil view model. Most values come with a _Label property and a
' _Visible property, and some coded and date values also have a _Formatted property. Labels and
' formatted text first ask the customisation hooks UserGetLabelDsc and UserGetFormattedValue,
' keyed by the property name, and fall back to built-in text. Visibility combines
' UserCodeCheckVisibility with ViewMode. In design mode each value getter in this file returns a
' fixed sample instead of reading the lookup.
Imports Tortenix.Models
Imports Tortenix.Core

Partial Public Class ActivityPlanViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "PupilID Lookup to tblLKPupil"
    ''' <summary>
    ''' Caption for the school year offset value. It follows the same two-step pattern as every
    ''' _Label property below: customised text first, then built-in text.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            ' Starts as an empty string so the variable already holds a value when it is handed to
            ' the hook.
            Dim labelString As String = ""
            ' The key passed is the property name without _Label, the same key the matching
            ' _Visible property uses. When the hook returns True, whatever labelString holds after
            ' the call is returned unchanged.
            If Me.UserGetLabelDsc("PupilID_SchoolYearOffset", labelString) = False Then
                ' A False result means no custom caption applies, so the text comes from
                ' EnsembleViewModel.GetTextString, given a short key and a readable caption.
                labelString = EnsembleViewModel.GetTextString("SchoolYearOffset", "School Year Offset")
            End If
            Return labelString
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the school year offset field is shown. The customisation hook chooses the
    ''' rule, and the current ViewMode refines the IfNotEmpty case.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            ' Each visibility property switches on the same three enum values: No hides the field,
            ' Always shows it, and IfNotEmpty depends on the view mode and the value.
            Select Case Me.UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    ' Empty values are hidden only in the Details view. In every other view mode
                    ' the field stays visible, so the field keeps its place in the layout while
                    ' the user edits.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        ' This uses = Nothing rather than Is Nothing, so the value is compared
                        ' with the default value of its type rather than tested for a null
                        ' reference.
                        If Me.PupilID_SchoolYearOffset = Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' This line is reached only when the hook returns a value other than No, Always or
            ' IfNotEmpty. Returning Nothing from a Boolean property yields False, so the field is
            ' hidden in that case.
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.BeenInCare From tblLKPupil"
    ''' <summary>
    ''' The attribute ties the property to the BeenInCare column of tblPupil with a maximum length
    ''' of 1, which fits the single-letter codes that the _Formatted property translates.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            ' Design mode returns a fixed code, so the designer can render the field and its
            ' formatted text without loading a pupil.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "N"
            End If
            ' Every pupil value in this file is read through this lookup property. When it is
            ' Nothing, each value getter returns its own empty result.
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                ' With no linked pupil the value is Nothing. The _Formatted property then shows an
                ' empty string, and the IfNotEmpty check in Details mode hides the field.
                Return Nothing
            End If
            Return lkPupil.BeenInCare
        End Get
    End Property

    ''' <summary>
    ''' Turns the stored single-letter code into display text, unless a customisation supplies the
    ''' text first.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim formattedString As String = ""
            ' The hook is keyed by the value property's name. When it returns True, the text it
            ' supplied is used as is and the code is not mapped.
            If Me.UserGetFormattedValue("PupilID_BeenInCare", formattedString) = False Then
                ' A missing value gives an empty string instead of falling through to the Select,
                ' so the result is never Nothing.
                If Me.PupilID_BeenInCare Is Nothing Then
                    formattedString = ""
                Else
                    ' Each known code maps to fixed wording. For example, a stored "Y" shows as
                    ' "Yes" and a stored "N" shows as "No".
                    Select Case Me.PupilID_BeenInCare
                        Case "N"
                            formattedString = "No"
                        Case "P"
                            formattedString = "Prefer no to say"
                        Case "Y"
                            formattedString = "Yes"
                        ' Any other code shows as blank text rather than the raw letter, so an
                        ' unexpected value never appears on screen.
                        Case Else
                            formattedString = ""
                    End Select
                End If
            End If
            Return formattedString
        End Get
    End Property

    ''' <summary>
    ''' Caption for BeenInCare, built the same way as the other labels: the customisation hook
    ''' first, then GetTextString with the key "BeenInCare".
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_BeenInCare", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("BeenInCare", "Been In Care")
            End If
            Return lblStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility for BeenInCare. In the IfNotEmpty case, Details mode hides the field when no code
    ''' is stored.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        ' In Visual Basic, comparing a String with "" using = treats Nothing as
                        ' equal to the empty string. So this line hides the field both when the
                        ' code is empty and when there is no linked pupil.
                        If Me.PupilID_BeenInCare = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for a check value other than the three handled. It gives False, which
            ' hides the field.
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.TimeInCare From tblLKPupil"
    ''' <summary>
    ''' Free-text column of tblPupil, limited to 50 characters by the attribute. It has no
    ''' _Formatted property, so the raw text is what the view shows.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            ' The design-time sample is a readable marker string, so a designer can see which
            ' binding fills the field.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(TimeInCare Value)"
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                ' No linked pupil gives Nothing, which the _Visible property treats as empty.
                Return Nothing
            End If
            Return lkPupil.TimeInCare
        End Get
    End Property

    ''' <summary>
    ''' Caption for TimeInCare, with "TimeInCare" as the fallback key.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_TimeInCare", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("TimeInCare", "Time In Care")
            End If
            Return lblStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility for TimeInCare, following the same rules as the other text fields.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_TimeInCare")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        ' This check also catches Nothing, because = "" on strings treats a
                        ' missing value as empty.
                        If Me.PupilID_TimeInCare = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.YoungCarer From tblLKPupil"
    ''' <summary>
    ''' Boolean flag from tblPupil. Unlike the text and Guid values, it cannot be Nothing, so a
    ''' missing pupil has to map to a definite value.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' The designer shows the flag as unset.
                Return False
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                ' Without a linked pupil the flag reads False, the same value as a pupil who is
                ' not a young carer.
                Return False
            End If
            Return lkPupil.YoungCarer
        End Get
    End Property

    ''' <summary>
    ''' Caption for YoungCarer, with "YoungCarer" as the fallback key.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_YoungCarer", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("YoungCarer", "Young Carer")
            End If
            Return lblStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility for YoungCarer. A Boolean has no empty state, so IfNotEmpty shows the field in
    ''' every view mode, and only No hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_YoungCarer")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    ' Both branches return True. A False flag still counts as a value, so it is
                    ' shown rather than hidden.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Hides the field only when the hook returns a check value outside the three handled.
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.Contact1ID From tblLKPupil"
    ''' <summary>
    ''' Nullable Guid that refers to the pupil's first contact. It is exposed as a raw identifier,
    ''' and this file does not resolve it to a name.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Global.System.Nullable(Of Global.System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' Design mode returns a fixed parsed Guid rather than Nothing, so the design-time
                ' value has HasValue set.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                ' Returning Nothing here gives a Nullable(Of Guid) without a value, which the Is
                ' Nothing test in _Visible treats as empty.
                Return Nothing
            End If
            Return lkPupil.Contact1ID
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact1ID, with "Contact1ID" as the fallback key.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact1ID", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("Contact1ID", "Contact 1ID")
            End If
            Return lblStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Contact1ID. In the IfNotEmpty case, Details mode hides the field when no
    ''' contact is set.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1ID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Is Nothing on a Nullable(Of Guid) is True when the value has no Guid,
                        ' whether the pupil has no contact or there is no linked pupil.
                        If Me.PupilID_Contact1ID Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.Contact2ID From tblLKPupil"
    ''' <summary>
    ''' Nullable Guid for the second contact. It mirrors Contact1ID, so the design-mode,
    ''' missing-pupil and visibility rules are the same.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Global.System.Nullable(Of Global.System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                ' No linked pupil gives an empty nullable value.
                Return Nothing
            End If
            Return lkPupil.Contact2ID
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact2ID, with "Contact2ID" as the fallback key.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact2ID", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("Contact2ID", "Contact 2ID")
            End If
            Return lblStr
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2ID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Details mode hides the field when the nullable Guid has no value.
                        If Me.PupilID_Contact2ID Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.Contact1RelationshipType From tblLKPupil"
    ''' <summary>
    ''' Nullable Guid for the first contact's relationship type, returned as the identifier itself.
    ''' This file does not map it to display text.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Global.System.Nullable(Of Global.System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                ' No linked pupil gives an empty nullable value, which hides the field under
                ' IfNotEmpty in Details mode.
                Return Nothing
            End If
            Return lkPupil.Contact1RelationshipType
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact1RelationshipType, with "Contact1RelationshipType" as the fallback key.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact1RelationshipType", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("Contact1RelationshipType", "Contact 1Relationship Type")
            End If
            Return lblStr
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        ' The nullable Guid is tested with Is Nothing, just like the contact
                        ' identifiers.
                        If Me.PupilID_Contact1RelationshipType Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.Contact2RelationshipType From tblLKPupil"
    ''' <summary>
    ''' Relationship type of the second contact. It follows the same rules as
    ''' Contact1RelationshipType.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Global.System.Nullable(Of Global.System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                Return Nothing
            End If
            Return lkPupil.Contact2RelationshipType
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact2RelationshipType, with "Contact2RelationshipType" as the fallback key.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact2RelationshipType", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("Contact2RelationshipType", "Contact 2Relationship Type")
            End If
            Return lblStr
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Details mode hides the field when the nullable Guid has no value.
                        If Me.PupilID_Contact2RelationshipType Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.EducationEstablishment From tblLKPupil"
    ''' <summary>
    ''' Free-text column of tblPupil with a maximum length of 250 characters.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(EducationEstablishment Value)"
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                ' Nothing without a linked pupil. The = "" test in _Visible counts Nothing as
                ' empty.
                Return Nothing
            End If
            Return lkPupil.EducationEstablishment
        End Get
    End Property

    ''' <summary>
    ''' Caption for EducationEstablishment, with "EducationEstablishment" as the fallback key.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_EducationEstablishment", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("EducationEstablishment", "Education Establishment")
            End If
            Return lblStr
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Hides an empty or missing establishment only in Details mode.
                        If Me.PupilID_EducationEstablishment = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.ContactShareInfoQuestionDate From tblLKPupil"
    ''' <summary>
    ''' Nullable date from tblPupil. The view normally binds to the _Formatted property for display.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Global.System.Nullable(Of Global.System.DateTime)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' The string literal is converted to a DateTime by Visual Basic when it is
                ' returned, so the designer shows a fixed date.
                Return "01-Jan-2000"
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                ' No linked pupil gives a date without a value, and the _Formatted property then
                ' returns an empty string.
                Return Nothing
            End If
            Return lkPupil.ContactShareInfoQuestionDate
        End Get
    End Property

    ''' <summary>
    ''' Short date text for ContactShareInfoQuestionDate, unless a customisation supplies the text
    ''' first.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim formattedString As String = ""
            If Me.UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", formattedString) = False Then
                ' When there is no date, formattedString keeps its initial empty string.
                If Me.PupilID_ContactShareInfoQuestionDate Is Nothing Then
                    'efault nothing
                Else
                    ' The dd-MMM-yy pattern uses the UI culture, so month names follow the user's
                    ' interface language. For example, 5 March 2014 under an English UI culture
                    ' gives "05-Mar-14".
                    formattedString = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            Return formattedString
        End Get
    End Property

    ''' <summary>
    ''' Caption for ContactShareInfoQuestionDate, with "ContactShareInfoQuestionDate" as the
    ''' fallback key.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If
            Return lblStr
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        ' A nullable date without a value counts as empty, so the field is hidden
                        ' in Details mode.
                        If Me.PupilID_ContactShareInfoQuestionDate Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.Contact1ShareInfoAllowed From tblLKPupil"
    ''' <summary>
    ''' Boolean flag for the first contact. It cannot be Nothing, so a missing pupil has to map to a
    ''' definite value.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                ' No linked pupil reads as False, the same value as a pupil who has not allowed
                ' sharing.
                Return False
            End If
            Return lkPupil.Contact1ShareInfoAllowed
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact1ShareInfoAllowed, with "Contact1ShareInfoAllowed" as the fallback key.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
            End If
            Return lblStr
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    ' For this Boolean, IfNotEmpty gives True in both view modes, so only a No
                    ' result from the hook hides the field.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.Contact2ShareInfoAllowed From tblLKPupil"
    ''' <summary>
    ''' Boolean flag for the second contact. It uses the same defaults as Contact1ShareInfoAllowed.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                ' Without a linked pupil the flag reads False.
                Return False
            End If
            Return lkPupil.Contact2ShareInfoAllowed
        End Get
    End Property

    ''' <summary>
    ''' Caption for Contact2ShareInfoAllowed, with "Contact2ShareInfoAllowed" as the fallback key.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
            End If
            Return lblStr
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    ' Both branches return True, so a False flag stays visible as a real value.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.NationalityCode From tblLKPupil"
    ''' <summary>
    ''' Text column limited to 3 characters by the attribute. It is shown as stored, with no
    ''' _Formatted translation.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(NationalityCode Value)"
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                ' No linked pupil gives Nothing, which the _Visible check treats as empty.
                Return Nothing
            End If
            Return lkPupil.NationalityCode
        End Get
    End Property

    ''' <summary>
    ''' Caption for NationalityCode, with "NationalityCode" as the fallback key.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_NationalityCode", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("NationalityCode", "Nationality Code")
            End If
            Return lblStr
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_NationalityCode")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Because = "" treats Nothing as empty, both a blank code and a missing
                        ' pupil hide the field in Details mode.
                        If Me.PupilID_NationalityCode = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.EthnicGroup From tblLKPupil"
    ''' <summary>
    ''' Nullable Guid for the ethnic group, returned as the raw identifier rather than a
    ''' description.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Global.System.Nullable(Of Global.System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                ' No linked pupil gives an empty nullable value.
                Return Nothing
            End If
            Return lkPupil.EthnicGroup
        End Get
    End Property

    ''' <summary>
    ''' Caption for EthnicGroup, with "EthnicGroup" as the fallback key.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_EthnicGroup", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("EthnicGroup", "Ethnic Group")
            End If
            Return lblStr
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Details mode hides the field when the Guid has no value.
                        If Me.PupilID_EthnicGroup Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.DOB From tblLKPupil"
    ''' <summary>
    ''' Nullable date of birth. It uses the same design-time date and the same nullable rules as
    ''' ContactShareInfoQuestionDate.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As Global.System.Nullable(Of Global.System.DateTime)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' The literal is converted to a DateTime on return, so the designer shows a fixed
                ' birth date.
                Return "01-Jan-2000"
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                ' No linked pupil gives a date without a value.
                Return Nothing
            End If
            Return lkPupil.DOB
        End Get
    End Property

    ''' <summary>
    ''' Short date text for the date of birth. The customisation hook can replace it with its own
    ''' text.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim formattedString As String = ""
            If Me.UserGetFormattedValue("PupilID_DOB", formattedString) = False Then
                If Me.PupilID_DOB Is Nothing Then
                    'efault nothing
                Else
                    ' Same format as the question date. For example, 5 March 2014 under an English
                    ' UI culture gives "05-Mar-14", which shows only the last two digits of the
                    ' year.
                    formattedString = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_DOB)
                End If
            End If
            Return formattedString
        End Get
    End Property

    ''' <summary>
    ''' Caption for DOB. Both the key and the fallback text are "DOB".
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_DOB", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("DOB", "DOB")
            End If
            Return lblStr
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DOB")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Hides a missing date of birth only in Details mode.
                        If Me.PupilID_DOB Is Nothing Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.Gender From tblLKPupil"
    ''' <summary>
    ''' Single-character code column of tblPupil. The letters are turned into wording by the
    ''' _Formatted property.
    ''' </summary>
    <VSEditor("tblPupil", "Gender", MaxLength:=1)>
    Public ReadOnly Property PupilID_Gender As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' The design-time sample is one of the codes that _Formatted recognises, so the
                ' designer also shows translated text.
                Return "F"
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                Return Nothing
            End If
            Return lkPupil.Gender
        End Get
    End Property

    ''' <summary>
    ''' Maps the gender code to display wording, unless a customisation supplies the text first.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Formatted As String
        Get
            Dim formattedString As String = ""
            If Me.UserGetFormattedValue("PupilID_Gender", formattedString) = False Then
                ' A missing code gives an empty string, so the result is never Nothing.
                If Me.PupilID_Gender Is Nothing Then
                    formattedString = ""
                Else
                    ' There are four recognised letters. For example, "F" becomes "Female" and "T"
                    ' becomes "Trans Gender".
                    Select Case Me.PupilID_Gender
                        Case "F"
                            formattedString = "Female"
                        Case "M"
                            formattedString = "Male"
                        Case "R"
                            formattedString = "Rather no say"
                        Case "T"
                            formattedString = "Trans Gender"
                        ' Unrecognised codes show as blank rather than as the raw letter.
                        Case Else
                            formattedString = ""
                    End Select
                End If
            End If
            Return formattedString
        End Get
    End Property

    ''' <summary>
    ''' Caption for Gender. Both the key and the fallback text are "Gender".
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_Gender", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("Gender", "Gender")
            End If
            Return lblStr
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Gender")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        ' An empty or missing code hides the field in Details mode, because = ""
                        ' treats Nothing as empty.
                        If Me.PupilID_Gender = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.FirstName From tblLKPupil"
    ''' <summary>
    ''' The attribute names the FirstName column of tblContact with a maximum length of 30, while
    ''' the value itself comes from the pupil lookup like the others.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                ' No linked pupil gives Nothing.
                Return Nothing
            End If
            Return lkPupil.FirstName
        End Get
    End Property

    ''' <summary>
    ''' Caption for FirstName, with "FirstName" as the fallback key.
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_FirstName", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return lblStr
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_FirstName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Hides an empty or missing first name only in Details mode.
                        If Me.PupilID_FirstName = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.AddressLine1 From tblLKPupil"
    ''' <summary>
    ''' The attribute names AddressLine1 of tblContact with a maximum length of 50, and the value
    ''' comes from the pupil lookup.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                ' No linked pupil gives Nothing, which the _Visible check treats as empty.
                Return Nothing
            End If
            Return lkPupil.AddressLine1
        End Get
    End Property

    ''' <summary>
    ''' Caption for AddressLine1, with "AddressLine1" as the fallback key.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_AddressLine1", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return lblStr
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_AddressLine1")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IfNotEmpty
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details Then
                        ' Hides an empty or missing first address line only in Details mode.
                        If Me.PupilID_AddressLine1 = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

#End Region

#Region "PupilID.AddressLine2 From tblLKPupil"
    ''' <summary>
    ''' Second address line, from the AddressLine2 column of tblContact with a maximum length of 50,
    ''' read through the pupil lookup.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' The design-time sample is a readable marker, like the other text fields.
                Return "(AddressLine2 Value)"
            End If
            Dim lkPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If lkPupil Is Nothing Then
                ' No linked pupil gives Nothing.
                Return Nothing
            End If
            Return lkPupil.AddressLine2
        End Get
    End Property

    ''' <summary>
    ''' Caption for AddressLine2, with "AddressLine2" as the fallback key.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim lblStr As String = ""
            If Me.UserGetLabelDsc("PupilID_AddressLine2", lblStr) = False Then
                lblStr = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return lblStr
        End Get
    End Property

#End Region
End Class
