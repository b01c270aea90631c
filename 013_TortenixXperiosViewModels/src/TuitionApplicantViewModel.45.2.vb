' Exposes the fields of the linked progressed-from tuition applicant record
' (ProgressedFrom_TuitionApplicantLK) as flat read-only properties. Each value has companion
' properties for its label and its visibility, and the dates and the remission value also get a
' formatted-text companion. Every value getter returns fixed values in design mode and otherwise
' reads through the null-conditional operator, so a missing linked record yields Nothing instead
' of an exception. Label, formatted and visibility getters first ask an inherited hook keyed by
' the full property name, and fall back to built-in rules only when the hook declines. Nothing is
' cached, so each get recomputes from the linked record's current state.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "ProgressedFrom Prompts"
    ''' <summary>
    ''' Mirrors the linked record's ProgressedTo column, as the attribute's table and column
    ''' arguments record. There is no setter, so a bound editor cannot write back through this
    ''' property.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedTo")>
    Public ReadOnly Property ProgressedFrom_ProgressedTo() As Nullable(Of Guid)
        Get
            ' Design mode short-circuits before the linked record is touched. The fixed Guid it
            ' returns is non-Nothing, so in Select mode the Flexible visibility check below shows
            ' the field.
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' ?. yields Nothing when no progressed-from record is linked, so callers and the
                ' visibility check must handle a null Guid.
                Return Me.ProgressedFrom_TuitionApplicantLK?.ProgressedTo
            End If
        End Get
    End Property
    ''' <summary>
    ''' An override registered under the full property name "ProgressedFrom_ProgressedTo" wins.
    ''' Otherwise the language lookup runs with the bare column key, without the ProgressedFrom_
    ''' prefix, plus an English default text.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ProgressedTo_Label As String
        Get
            'Get overridden lable value if exists
            Dim vLabelDsc As String = ""

            ' When the hook returns True, whatever it left in vLabelDsc is returned unchanged,
            ' even an empty string. The language default is used only when the hook returns False.
            If Not Me.UserGetLabelDsc("ProgressedFrom_ProgressedTo", vLabelDsc) Then
                'Return default label
                Return XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            Else
                Return vLabelDsc
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility is resolved in priority order. The user-coded verdict comes first, then the view
    ''' mode, and only then whether the value is present.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ProgressedTo_Visible As Boolean
        Get
            'First check user coded values
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_ProgressedTo")
                ' AlwaysHide and AlwaysShow fix the result whatever the view mode or the data.
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                ' Flexible is the only branch that looks at the data. In Select mode, no linked
                ' record gives Nothing and therefore False. In any other view mode the field shows
                ' even when it is null.
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Workout visibility by changed null values
                        If Not Me.ProgressedFrom_ProgressedTo Is Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' Always visible when editing
                        Return True
                    End If
                ' Any other result from the hook shows the field, so an unrecognised value errs
                ' toward visible.
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same read-through pattern as ProgressedTo, applied to the linked record's ProgressedFrom
    ''' column.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedFrom")>
    Public ReadOnly Property ProgressedFrom_ProgressedFrom() As Nullable(Of Guid)
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when there is no linked record. A linked record with a null column also
                ' gives Nothing, and the two cases cannot be told apart here.
                Return Me.ProgressedFrom_TuitionApplicantLK?.ProgressedFrom
            End If
        End Get
    End Property
    ''' <summary>
    ''' The override key is "ProgressedFrom_ProgressedFrom", while the language key is just
    ''' "ProgressedFrom". Renaming the property changes only the override key.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ProgressedFrom_Label As String
        Get
            'Get overridden lable value if exists
            Dim vLabelDsc As String = ""

            If Not Me.UserGetLabelDsc("ProgressedFrom_ProgressedFrom", vLabelDsc) Then
                'Return default label
                Return XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            Else
                Return vLabelDsc
            End If

        End Get
    End Property
    ''' <summary>
    ''' Follows the same priority as ProgressedFrom_ProgressedTo_Visible, but keyed and tested on
    ''' the ProgressedFrom value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ProgressedFrom_Visible As Boolean
        Get
            'First check user coded values
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    ' Only Select mode hides a null value. Edit-style modes keep the field visible
                    ' so it can still be seen while editing.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Workout visibility by changed null values
                        If Not Me.ProgressedFrom_ProgressedFrom Is Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' Always visible when editing
                        Return True
                    End If
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date value of the linked record's ProgressedNotification column; a null date and a missing
    ''' record both surface as Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedNotification")>
    Public ReadOnly Property ProgressedFrom_ProgressedNotification() As Nullable(Of DateTime)
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' The fixed design-time date is parsed with the current culture, which affects
                ' only designers.
                Return Date.Parse("01-Jan-2000")
            Else
                Return Me.ProgressedFrom_TuitionApplicantLK?.ProgressedNotification
            End If
        End Get
    End Property
    ''' <summary>
    ''' Text for display. A hook override comes first, then a culture-aware dd-MMM-yy pattern, then
    ''' an empty string when there is no date.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Formatted As String
        Get
            Dim vFormattedValue As String = ""
            ' If the hook returns True, its text is used as is and the built-in pattern is skipped
            ' entirely.
            If Not Me.UserGetFormattedValue("ProgressedFrom_ProgressedNotification", vFormattedValue) Then
                If Not ProgressedFrom_ProgressedNotification Is Nothing Then
                    ' The pattern produces a two-digit day, the UI culture's abbreviated month
                    ' name and a two-digit year. The month name follows CurrentUICulture, not
                    ' CurrentCulture.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_ProgressedNotification)
                Else
                    ' A null date, including the no-linked-record case, renders as empty text
                    ' rather than a default date.
                    Return ""
                End If
            Else
                Return vFormattedValue
            End If
        End Get
    End Property
    ''' <summary>
    ''' The override key is the full property name; the language key "ProgressedNotification" comes
    ''' with an English fallback text.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Label As String
        Get
            'Get overridden lable value if exists
            Dim vLabelDsc As String = ""

            If Not Me.UserGetLabelDsc("ProgressedFrom_ProgressedNotification", vLabelDsc) Then
                'Return default label
                Return XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            Else
                Return vLabelDsc
            End If

        End Get
    End Property
    ''' <summary>
    ''' In Select mode this tests the raw nullable date, not the formatted text. A hook-supplied
    ''' formatted value therefore cannot make a null date visible.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Visible As Boolean
        Get
            'First check user coded values
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Workout visibility by changed null values
                        If Not Me.ProgressedFrom_ProgressedNotification Is Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' Always visible when editing
                        Return True
                    End If
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads Term1InvoiceLineID from the linked record as a nullable Guid, using the same
    ''' design-mode and ?. handling as the other Guid fields.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term1InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID() As Nullable(Of Guid)
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Each of the six term invoice line IDs is read independently, so any combination
                ' of them may be null.
                Return Me.ProgressedFrom_TuitionApplicantLK?.Term1InvoiceLineID
            End If
        End Get
    End Property
    ''' <summary>
    ''' The English fallback text is passed verbatim to the language lookup and is shown only when
    ''' no translation or override applies.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID_Label As String
        Get
            'Get overridden lable value if exists
            Dim vLabelDsc As String = ""

            If Not Me.UserGetLabelDsc("ProgressedFrom_Term1InvoiceLineID", vLabelDsc) Then
                'Return default label
                Return XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1Invoice Line ID")
            Else
                Return vLabelDsc
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility uses the same decision chain as the other Guid fields, keyed by
    ''' "ProgressedFrom_Term1InvoiceLineID".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID_Visible As Boolean
        Get
            'First check user coded values
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    ' With Flexible in Select mode, an unlinked or unset term 1 invoice line hides
                    ' the field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Workout visibility by changed null values
                        If Not Me.ProgressedFrom_Term1InvoiceLineID Is Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' Always visible when editing
                        Return True
                    End If
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 2 counterpart of ProgressedFrom_Term1InvoiceLineID, with identical null and design-mode
    ''' behaviour.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term2InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID() As Nullable(Of Guid)
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.ProgressedFrom_TuitionApplicantLK?.Term2InvoiceLineID
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID_Label As String
        Get
            'Get overridden lable value if exists
            Dim vLabelDsc As String = ""

            ' The override lookup uses "ProgressedFrom_Term2InvoiceLineID", and the language key
            ' drops the prefix.
            If Not Me.UserGetLabelDsc("ProgressedFrom_Term2InvoiceLineID", vLabelDsc) Then
                'Return default label
                Return XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2Invoice Line ID")
            Else
                Return vLabelDsc
            End If

        End Get
    End Property
    ''' <summary>
    ''' Hidden in Select mode only when the hook answers Flexible and the Guid is Nothing.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID_Visible As Boolean
        Get
            'First check user coded values
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Workout visibility by changed null values
                        If Not Me.ProgressedFrom_Term2InvoiceLineID Is Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' Always visible when editing
                        Return True
                    End If
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 3 counterpart, read-only, with design mode returning the fixed Guid.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term3InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID() As Nullable(Of Guid)
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.ProgressedFrom_TuitionApplicantLK?.Term3InvoiceLineID
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID_Label As String
        Get
            'Get overridden lable value if exists
            Dim vLabelDsc As String = ""

            ' Falls back to the language lookup with key "Term3InvoiceLineID" when no override is
            ' registered.
            If Not Me.UserGetLabelDsc("ProgressedFrom_Term3InvoiceLineID", vLabelDsc) Then
                'Return default label
                Return XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3Invoice Line ID")
            Else
                Return vLabelDsc
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for term 3 follows the same three-step priority as the other Guid fields.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID_Visible As Boolean
        Get
            'First check user coded values
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Workout visibility by changed null values
                        If Not Me.ProgressedFrom_Term3InvoiceLineID Is Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' Always visible when editing
                        Return True
                    End If
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 4 counterpart. The attribute again maps to the tuition applicant table and column.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term4InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID() As Nullable(Of Guid)
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.ProgressedFrom_TuitionApplicantLK?.Term4InvoiceLineID
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID_Label As String
        Get
            'Get overridden lable value if exists
            Dim vLabelDsc As String = ""

            ' Label resolution for term 4: override first, then the language string.
            If Not Me.UserGetLabelDsc("ProgressedFrom_Term4InvoiceLineID", vLabelDsc) Then
                'Return default label
                Return XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4Invoice Line ID")
            Else
                Return vLabelDsc
            End If

        End Get
    End Property
    ''' <summary>
    ''' Any view mode other than Select shows this field regardless of its value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID_Visible As Boolean
        Get
            'First check user coded values
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Workout visibility by changed null values
                        If Not Me.ProgressedFrom_Term4InvoiceLineID Is Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' Always visible when editing
                        Return True
                    End If
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 5 counterpart, with null whenever the linked record is absent.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term5InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID() As Nullable(Of Guid)
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.ProgressedFrom_TuitionApplicantLK?.Term5InvoiceLineID
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID_Label As String
        Get
            'Get overridden lable value if exists
            Dim vLabelDsc As String = ""

            ' The override hook is consulted before any language lookup happens.
            If Not Me.UserGetLabelDsc("ProgressedFrom_Term5InvoiceLineID", vLabelDsc) Then
                'Return default label
                Return XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5Invoice Line ID")
            Else
                Return vLabelDsc
            End If

        End Get
    End Property
    ''' <summary>
    ''' Visibility for term 5 uses the same hook verdict, view mode and null test.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID_Visible As Boolean
        Get
            'First check user coded values
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Workout visibility by changed null values
                        If Not Me.ProgressedFrom_Term5InvoiceLineID Is Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' Always visible when editing
                        Return True
                    End If
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 6 counterpart, the last of the term invoice line IDs exposed here.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term6InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID() As Nullable(Of Guid)
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.ProgressedFrom_TuitionApplicantLK?.Term6InvoiceLineID
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID_Label As String
        Get
            'Get overridden lable value if exists
            Dim vLabelDsc As String = ""

            ' Language key "Term6InvoiceLineID" comes with its English fallback text.
            If Not Me.UserGetLabelDsc("ProgressedFrom_Term6InvoiceLineID", vLabelDsc) Then
                'Return default label
                Return XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6Invoice Line ID")
            Else
                Return vLabelDsc
            End If

        End Get
    End Property
    ''' <summary>
    ''' Hidden only when the verdict is Flexible, the view mode is Select and the Guid is Nothing.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID_Visible As Boolean
        Get
            'First check user coded values
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Workout visibility by changed null values
                        If Not Me.ProgressedFrom_Term6InvoiceLineID Is Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' Always visible when editing
                        Return True
                    End If
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' String field, so the attribute also carries MaxLength 20. Being read-only, this property
    ''' itself never enforces that length.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)>
    Public ReadOnly Property ProgressedFrom_PupilSchoolClass() As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' Design mode returns literal text, which is non-empty and so counts as a present
                ' value for visibility.
                Return "(PupilSchoolClass Value)"
            Else
                ' For a reference type, ?. returns Nothing rather than an empty string when no
                ' record is linked.
                Return Me.ProgressedFrom_TuitionApplicantLK?.PupilSchoolClass
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_PupilSchoolClass_Label As String
        Get
            'Get overridden lable value if exists
            Dim vLabelDsc As String = ""

            ' Override key "ProgressedFrom_PupilSchoolClass"; language key "PupilSchoolClass".
            If Not Me.UserGetLabelDsc("ProgressedFrom_PupilSchoolClass", vLabelDsc) Then
                'Return default label
                Return XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
            Else
                Return vLabelDsc
            End If

        End Get
    End Property
    ''' <summary>
    ''' The decision chain is the same as for the Guid fields, but the presence test is
    ''' string-based.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_PupilSchoolClass_Visible As Boolean
        Get
            'First check user coded values
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_PupilSchoolClass")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    ' The test is = "", and VB string comparison treats Nothing as equal to "". A
                    ' missing record, a null column and a blank string therefore all hide the
                    ' field in Select mode. A string of only spaces is not equal to "", so it
                    ' still shows.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Workout visibility by changed null values
                        If Me.ProgressedFrom_PupilSchoolClass = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Always visible when editing
                        Return True
                    End If
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gender is held as a nullable Guid, not text, so visibility tests it against Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Gender")>
    Public ReadOnly Property ProgressedFrom_Gender() As Nullable(Of Guid)
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns the linked record's Gender Guid unchanged. No lookup to descriptive text
                ' happens here.
                Return Me.ProgressedFrom_TuitionApplicantLK?.Gender
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Gender_Label As String
        Get
            'Get overridden lable value if exists
            Dim vLabelDsc As String = ""

            ' The language key and its English fallback text are the same word.
            If Not Me.UserGetLabelDsc("ProgressedFrom_Gender", vLabelDsc) Then
                'Return default label
                Return XperiosLanguage.GetLanguageString("Gender", "Gender")
            Else
                Return vLabelDsc
            End If

        End Get
    End Property
    ''' <summary>
    ''' In Select mode with a Flexible verdict, no linked record or no gender hides the field.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Gender_Visible As Boolean
        Get
            'First check user coded values
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Workout visibility by changed null values
                        If Not Me.ProgressedFrom_Gender Is Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' Always visible when editing
                        Return True
                    End If
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' String field with MaxLength 10 recorded on the attribute.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)>
    Public ReadOnly Property ProgressedFrom_PupilSchoolYear() As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(PupilSchoolYear Value)"
            Else
                ' Nothing when there is no linked record, which the visibility check treats as
                ' empty.
                Return Me.ProgressedFrom_TuitionApplicantLK?.PupilSchoolYear
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_PupilSchoolYear_Label As String
        Get
            'Get overridden lable value if exists
            Dim vLabelDsc As String = ""

            ' Override first, then the language string for "PupilSchoolYear".
            If Not Me.UserGetLabelDsc("ProgressedFrom_PupilSchoolYear", vLabelDsc) Then
                'Return default label
                Return XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            Else
                Return vLabelDsc
            End If

        End Get
    End Property
    ''' <summary>
    ''' String visibility follows ProgressedFrom_PupilSchoolClass_Visible, so Nothing and "" both
    ''' hide in Select mode.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_PupilSchoolYear_Visible As Boolean
        Get
            'First check user coded values
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Workout visibility by changed null values
                        If Me.ProgressedFrom_PupilSchoolYear = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Always visible when editing
                        Return True
                    End If
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date of birth from the linked record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilDOB")>
    Public ReadOnly Property ProgressedFrom_PupilDOB() As Nullable(Of DateTime)
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' A fixed date is returned in design mode so the formatted and visible companions
                ' have something to render.
                Return Date.Parse("01-Jan-2000")
            Else
                Return Me.ProgressedFrom_TuitionApplicantLK?.PupilDOB
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same dd-MMM-yy, UI-culture formatting as
    ''' ProgressedFrom_ProgressedNotification_Formatted, with its own override key.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_PupilDOB_Formatted As String
        Get
            Dim vFormattedValue As String = ""
            ' An override registered for "ProgressedFrom_PupilDOB" replaces the built-in pattern
            ' completely.
            If Not Me.UserGetFormattedValue("ProgressedFrom_PupilDOB", vFormattedValue) Then
                If Not ProgressedFrom_PupilDOB Is Nothing Then
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_PupilDOB)
                Else
                    ' No date of birth gives empty text, never a formatted default.
                    Return ""
                End If
            Else
                Return vFormattedValue
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_PupilDOB_Label As String
        Get
            'Get overridden lable value if exists
            Dim vLabelDsc As String = ""

            ' Language key "PupilDOB" comes with the fallback text "Pupil DOB".
            If Not Me.UserGetLabelDsc("ProgressedFrom_PupilDOB", vLabelDsc) Then
                'Return default label
                Return XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
            Else
                Return vLabelDsc
            End If

        End Get
    End Property
    ''' <summary>
    ''' Tests the nullable date itself, so formatting overrides do not influence whether the field
    ''' shows.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_PupilDOB_Visible As Boolean
        Get
            'First check user coded values
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_PupilDOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Workout visibility by changed null values
                        If Not Me.ProgressedFrom_PupilDOB Is Nothing Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' Always visible when editing
                        Return True
                    End If
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the fields above, the attribute maps this column to the remission table, though the
    ''' value is still read from the linked tuition applicant record.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property ProgressedFrom_RemissionDsc() As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(RemissionDsc Value)"
            Else
                ' Read through ?., so this is Nothing when there is no linked record.
                Return Me.ProgressedFrom_TuitionApplicantLK?.RemissionDsc
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_RemissionDsc_Label As String
        Get
            'Get overridden lable value if exists
            Dim vLabelDsc As String = ""

            ' Key "RemissionDsc" is passed with the shorter fallback text "Remission".
            If Not Me.UserGetLabelDsc("ProgressedFrom_RemissionDsc", vLabelDsc) Then
                'Return default label
                Return XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            Else
                Return vLabelDsc
            End If

        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_RemissionDsc_Visible As Boolean
        Get
            'First check user coded values
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    ' Select mode hides a null or empty description, using VB's rule that Nothing
                    ' equals "".
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Workout visibility by changed null values
                        If Me.ProgressedFrom_RemissionDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Always visible when editing
                        Return True
                    End If
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 on the attribute means the column holds a single character. Design mode still
    ''' returns longer literal text.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_RemissionType() As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(RemissionType Value)"
            Else
                Return Me.ProgressedFrom_TuitionApplicantLK?.RemissionType
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_RemissionType_Label As String
        Get
            'Get overridden lable value if exists
            Dim vLabelDsc As String = ""

            ' Override first, then the language string for "RemissionType".
            If Not Me.UserGetLabelDsc("ProgressedFrom_RemissionType", vLabelDsc) Then
                'Return default label
                Return XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            Else
                Return vLabelDsc
            End If

        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_RemissionType_Visible As Boolean
        Get
            'First check user coded values
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    ' As with the other strings, Nothing and "" both count as absent in Select
                    ' mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Workout visibility by changed null values
                        If Me.ProgressedFrom_RemissionType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Always visible when editing
                        Return True
                    End If
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Single from the linked record, null when either the record or the value is missing.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property ProgressedFrom_RemissionValue() As Nullable(Of Single)
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' The integer literal 1 widens to Single; design mode formats it as "1".
                Return 1
            Else
                Return Me.ProgressedFrom_TuitionApplicantLK?.RemissionValue
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the date formatters, there is no explicit null branch. A Nullable with no value boxes
    ''' to Nothing, and String.Format renders that as empty text.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_RemissionValue_Formatted As String
        Get
            Dim vFormattedValue As String = ""
            If Not Me.UserGetFormattedValue("ProgressedFrom_RemissionValue", vFormattedValue) Then
                ' No format provider is passed, so the current culture, not the UI culture, picks
                ' the decimal separator: 2.5 becomes "2.5" or "2,5" depending on the culture. No
                ' fixed decimal places are applied.
                Return String.Format("{0}", ProgressedFrom_RemissionValue)
            Else
                Return vFormattedValue
            End If
        End Get
    End Property
#End Region

End Class
