' Exposes one tuition applicant's record to a view as read-only properties, and every value is
' read through the TuitionApplicant_TuitionApplicantLK lookup object with a null-conditional
' access. Most fields come as a group: a value property tagged with VSEditor, a _Label caption, a
' _Visible flag, and for dates a _Formatted string. Captions, formatted text and visibility each
' first ask a user hook keyed by the property name, and they fall back to built-in behaviour only
' when that hook declines. In design mode every value property returns a fixed sample instead of
' touching the lookup. Outside design mode, a lookup that is Nothing makes each nullable value
' Nothing, which the formatting and visibility rules treat as an empty field.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventBookingViewModel

#Region "<ViewSource>    <PropertyGroup: TuitionApplicant>"

    ''' <summary>
    ''' VSEditor tags the value with a table name and a column name. String columns also carry a
    ''' MaxLength. The companion _Formatted, _Label and _Visible properties below all read this
    ''' value or its key string.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AcceptedDate")>
    Public ReadOnly Property TuitionApplicant_AcceptedDate As Date?
        Get
            ' In design mode the string literal becomes a Date through Visual Basic's implicit
            ' conversion. This gives the designer a fixed sample without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' The null-conditional read gives Nothing when the lookup object is Nothing. An
            ' applicant that is not loaded therefore looks the same as an empty AcceptedDate
            ' column to the formatting and visibility properties.
            Return TuitionApplicant_TuitionApplicantLK?.AcceptedDate
        End Get
    End Property

    ''' <summary>
    ''' Builds the display text for AcceptedDate. A user hook may supply the text; otherwise the
    ''' date is formatted locally, and a missing date gives an empty string rather than Nothing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_AcceptedDate_Formatted As String
        Get
            Dim result As String = ""
            ' UserGetFormattedValue fills result by reference. Its Boolean return says whether it
            ' handled the key. The default format below runs only on a False return, so text
            ' supplied by a hook is never overwritten.
            If Not UserGetFormattedValue("TuitionApplicant_AcceptedDate", result) Then
                ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                ' year. Month names come from CurrentUICulture, not CurrentCulture. For example,
                ' under an English UI culture, day 5 of March in a year ending in 07 renders as
                ' 05-Mar-07.
                If TuitionApplicant_AcceptedDate IsNot Nothing Then result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_AcceptedDate)
            End If
            ' If the hook declines and the date is Nothing, the starting empty string is returned
            ' unchanged. Bindings therefore always receive a string.
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Caption for AcceptedDate. A user override comes first, then the language resources.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_AcceptedDate_Label As String
        Get
            Dim Rtn As String = ""
            ' UserGetLabelDsc works like the formatting hook: a True return means Rtn already
            ' holds the caption to show, and the resources are not consulted.
            If UserGetLabelDsc("TuitionApplicant_AcceptedDate", Rtn) Then Return Rtn
            ' The resource key and the English caption are separate arguments, so changing the
            ' caption text does not change which key is looked up.
            Return XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
        End Get
    End Property

    ''' <summary>
    ''' Decides whether AcceptedDate appears. A user decision always wins; otherwise the rule
    ''' depends on the view mode and on whether the value is empty.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_AcceptedDate_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            ' The hook is called before any data is read. An explicit Hide or Show therefore
            ' applies even when the lookup is Nothing.
            uc = UserCodeCheckVisibility("TuitionApplicant_AcceptedDate")
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no user decision, an empty value is hidden only in Display mode. Every
                ' other view mode shows the field even when it holds nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        ' Worked case: if the lookup is Nothing, TuitionApplicant_AcceptedDate is
                        ' Nothing, so in Display mode this branch returns False.
                        If TuitionApplicant_AcceptedDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than Hide, Show and Notspecified hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Guid-valued fields in this region have no _Formatted companion. Only the raw nullable
    ''' key is exposed, with a caption and a visibility flag.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedTo")>
    Public ReadOnly Property TuitionApplicant_ProgressedTo As Guid?
        Get
            ' The parsed placeholder GUID is a value, not Nothing. The matching _Visible property
            ' therefore shows this field in the designer, even in Display mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Gives Nothing both when the lookup is Nothing and when its ProgressedTo is empty.
            ' The visibility rule below cannot tell these two cases apart.
            Return TuitionApplicant_TuitionApplicantLK?.ProgressedTo
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_ProgressedTo_Label As String
        Get
            Dim Rtn As String = ""
            If UserGetLabelDsc("TuitionApplicant_ProgressedTo", Rtn) Then Return Rtn
            ' This follows the same override-then-resources order as every other caption in the
            ' region.
            Return XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ProgressedTo_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            ' Same three-way rule as AcceptedDate. The user hook is checked first, and the data
            ' rule applies only when the hook returns Notspecified.
            uc = UserCodeCheckVisibility("TuitionApplicant_ProgressedTo")
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        ' In Display mode a Nothing ProgressedTo hides the field; a non-Nothing
                        ' key shows it whatever key it holds.
                        If TuitionApplicant_ProgressedTo Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors ProgressedTo and reads the ProgressedFrom column from the same lookup object.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedFrom")>
    Public ReadOnly Property TuitionApplicant_ProgressedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing here means either the lookup is Nothing or the column has no value.
            Return TuitionApplicant_TuitionApplicantLK?.ProgressedFrom
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_ProgressedFrom_Label As String
        Get
            Dim Rtn As String = ""
            ' A caption returned by the hook replaces the resource lookup entirely.
            If UserGetLabelDsc("TuitionApplicant_ProgressedFrom", Rtn) Then Return Rtn
            Return XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ProgressedFrom_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            uc = UserCodeCheckVisibility("TuitionApplicant_ProgressedFrom")
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        ' Display mode hides the field when the key is Nothing. Any non-Nothing
                        ' key, including the design-mode placeholder, shows it.
                        If TuitionApplicant_ProgressedFrom Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A date column, so it gets the same _Formatted companion as AcceptedDate, with the same
    ''' dd-MMM-yy default.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedNotification")>
    Public ReadOnly Property TuitionApplicant_ProgressedNotification As Date?
        Get
            ' The sample date string is converted implicitly to Date? for the designer.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return TuitionApplicant_TuitionApplicantLK?.ProgressedNotification
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ProgressedNotification_Formatted As String
        Get
            Dim result As String = ""
            ' The hook keyed by TuitionApplicant_ProgressedNotification is consulted first.
            ' Default formatting runs only when it returns False.
            If Not UserGetFormattedValue("TuitionApplicant_ProgressedNotification", result) Then
                ' Formatting uses CurrentUICulture, so the abbreviated month name follows the user
                ' interface language. A Nothing value skips formatting and leaves the empty
                ' string.
                If TuitionApplicant_ProgressedNotification IsNot Nothing Then result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_ProgressedNotification)
            End If
            Return result
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_ProgressedNotification_Label As String
        Get
            Dim Rtn As String = ""
            If UserGetLabelDsc("TuitionApplicant_ProgressedNotification", Rtn) Then Return Rtn
            Return XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ProgressedNotification_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            uc = UserCodeCheckVisibility("TuitionApplicant_ProgressedNotification")
            ' The user decision wins; failing that, an empty notification date is hidden only in
            ' Display mode.
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        If TuitionApplicant_ProgressedNotification Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The six term invoice line properties share one pattern. They differ only in the column read
    ''' and the key strings passed to the hooks and resources.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term1InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The Term1 line key is Nothing when the lookup is Nothing or the column is empty.
            Return TuitionApplicant_TuitionApplicantLK?.Term1InvoiceLineID
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID_Label As String
        Get
            Dim Rtn As String = ""
            If UserGetLabelDsc("TuitionApplicant_Term1InvoiceLineID", Rtn) Then Return Rtn
            ' The resource key Term1InvoiceLineID pairs with a spaced English caption.
            Return XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            uc = UserCodeCheckVisibility("TuitionApplicant_Term1InvoiceLineID")
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        ' A Nothing Term1 key hides the field in Display mode; other modes always
                        ' show it.
                        If TuitionApplicant_Term1InvoiceLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Term2InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads the Term2 column through the same null-conditional lookup access.
            Return TuitionApplicant_TuitionApplicantLK?.Term2InvoiceLineID
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID_Label As String
        Get
            Dim Rtn As String = ""
            If UserGetLabelDsc("TuitionApplicant_Term2InvoiceLineID", Rtn) Then Return Rtn
            Return XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            uc = UserCodeCheckVisibility("TuitionApplicant_Term2InvoiceLineID")
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        ' Display mode hides the Term2 field when its key is Nothing.
                        If TuitionApplicant_Term2InvoiceLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Term3InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads the Term3 column; a Nothing lookup gives Nothing.
            Return TuitionApplicant_TuitionApplicantLK?.Term3InvoiceLineID
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID_Label As String
        Get
            Dim Rtn As String = ""
            If UserGetLabelDsc("TuitionApplicant_Term3InvoiceLineID", Rtn) Then Return Rtn
            Return XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            uc = UserCodeCheckVisibility("TuitionApplicant_Term3InvoiceLineID")
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        ' Display mode hides the Term3 field when its key is Nothing.
                        If TuitionApplicant_Term3InvoiceLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Term4InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads the Term4 column; a Nothing lookup gives Nothing.
            Return TuitionApplicant_TuitionApplicantLK?.Term4InvoiceLineID
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID_Label As String
        Get
            Dim Rtn As String = ""
            If UserGetLabelDsc("TuitionApplicant_Term4InvoiceLineID", Rtn) Then Return Rtn
            Return XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            uc = UserCodeCheckVisibility("TuitionApplicant_Term4InvoiceLineID")
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        ' Display mode hides the Term4 field when its key is Nothing.
                        If TuitionApplicant_Term4InvoiceLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Term5InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads the Term5 column; a Nothing lookup gives Nothing.
            Return TuitionApplicant_TuitionApplicantLK?.Term5InvoiceLineID
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID_Label As String
        Get
            Dim Rtn As String = ""
            If UserGetLabelDsc("TuitionApplicant_Term5InvoiceLineID", Rtn) Then Return Rtn
            Return XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            uc = UserCodeCheckVisibility("TuitionApplicant_Term5InvoiceLineID")
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        ' Display mode hides the Term5 field when its key is Nothing.
                        If TuitionApplicant_Term5InvoiceLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Term6InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads the Term6 column; a Nothing lookup gives Nothing.
            Return TuitionApplicant_TuitionApplicantLK?.Term6InvoiceLineID
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID_Label As String
        Get
            Dim Rtn As String = ""
            If UserGetLabelDsc("TuitionApplicant_Term6InvoiceLineID", Rtn) Then Return Rtn
            Return XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            uc = UserCodeCheckVisibility("TuitionApplicant_Term6InvoiceLineID")
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        ' Display mode hides the Term6 field when its key is Nothing.
                        If TuitionApplicant_Term6InvoiceLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A string column with MaxLength 20 on its VSEditor tag. Its design-mode sample is readable
    ''' text rather than a parsed value.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)>
    Public ReadOnly Property TuitionApplicant_PupilSchoolClass As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilSchoolClass Value)"
            ' For a string, a Nothing lookup gives a Nothing reference, not an empty string. The
            ' visibility check below still treats both as empty.
            Return TuitionApplicant_TuitionApplicantLK?.PupilSchoolClass
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_PupilSchoolClass_Label As String
        Get
            Dim Rtn As String = ""
            If UserGetLabelDsc("TuitionApplicant_PupilSchoolClass", Rtn) Then Return Rtn
            Return XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_PupilSchoolClass_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            uc = UserCodeCheckVisibility("TuitionApplicant_PupilSchoolClass")
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        ' In Visual Basic, = between strings treats Nothing as equal to an empty
                        ' string. Both a missing lookup and a blank class therefore hide the field
                        ' in Display mode.
                        If TuitionApplicant_PupilSchoolClass = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Gender")>
    Public ReadOnly Property TuitionApplicant_Gender As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The Gender key is a nullable Guid, read the same way as the other lookup keys.
            Return TuitionApplicant_TuitionApplicantLK?.Gender
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Gender_Label As String
        Get
            Dim Rtn As String = ""
            If UserGetLabelDsc("TuitionApplicant_Gender", Rtn) Then Return Rtn
            Return XperiosLanguage.GetLanguageString("Gender", "Gender")
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Gender_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            uc = UserCodeCheckVisibility("TuitionApplicant_Gender")
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        ' Display mode hides Gender when its key is Nothing.
                        If TuitionApplicant_Gender Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A string column limited to 10 characters by its VSEditor tag.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)>
    Public ReadOnly Property TuitionApplicant_PupilSchoolYear As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilSchoolYear Value)"
            Return TuitionApplicant_TuitionApplicantLK?.PupilSchoolYear
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_PupilSchoolYear_Label As String
        Get
            Dim Rtn As String = ""
            If UserGetLabelDsc("TuitionApplicant_PupilSchoolYear", Rtn) Then Return Rtn
            Return XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_PupilSchoolYear_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            uc = UserCodeCheckVisibility("TuitionApplicant_PupilSchoolYear")
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        ' As with PupilSchoolClass, this comparison hides the field in Display
                        ' mode for both Nothing and an empty year.
                        If TuitionApplicant_PupilSchoolYear = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "PupilDOB")>
    Public ReadOnly Property TuitionApplicant_PupilDOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' A Nothing lookup or an empty column gives Nothing, and PupilDOB_Formatted then
            ' returns an empty string.
            Return TuitionApplicant_TuitionApplicantLK?.PupilDOB
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_PupilDOB_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("TuitionApplicant_PupilDOB", result) Then
                ' The date of birth uses the same two-digit-year pattern, so the century is not
                ' shown. Only a hook can supply a fuller format.
                If TuitionApplicant_PupilDOB IsNot Nothing Then result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_PupilDOB)
            End If
            Return result
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_PupilDOB_Label As String
        Get
            Dim Rtn As String = ""
            If UserGetLabelDsc("TuitionApplicant_PupilDOB", Rtn) Then Return Rtn
            Return XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_PupilDOB_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            uc = UserCodeCheckVisibility("TuitionApplicant_PupilDOB")
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        ' Display mode hides the date of birth when it is Nothing.
                        If TuitionApplicant_PupilDOB Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The property type is a plain Guid, so a lookup that is not loaded reads as Guid.Empty.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VATCode")>
    Public ReadOnly Property TuitionApplicant_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The If operator unwraps the nullable result. The property therefore never returns
            ' Nothing, even when the lookup is Nothing.
            Return If(TuitionApplicant_TuitionApplicantLK?.VATCode, Guid.Empty)
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_VATCode_Label As String
        Get
            Dim Rtn As String = ""
            If UserGetLabelDsc("TuitionApplicant_VATCode", Rtn) Then Return Rtn
            ' Here the fallback caption is identical to the resource key and has no space.
            Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for VATCode. Because the value is a non-nullable Guid, the data rule has no
    ''' Nothing test.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_VATCode_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            uc = UserCodeCheckVisibility("TuitionApplicant_VATCode")
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Without a user decision, both branches return True. VATCode is therefore shown
                ' in every view mode, Display included, even when no lookup is loaded.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' RemissionDsc, RemissionType and RemissionValue are tagged with tblRemission, yet they are
    ''' read from the same TuitionApplicant_TuitionApplicantLK object as the applicant columns.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property TuitionApplicant_RemissionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RemissionDsc Value)"
            Return TuitionApplicant_TuitionApplicantLK?.RemissionDsc
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_RemissionDsc_Label As String
        Get
            Dim Rtn As String = ""
            If UserGetLabelDsc("TuitionApplicant_RemissionDsc", Rtn) Then Return Rtn
            ' The fallback caption is shorter than the key. The key still drives the resource
            ' lookup.
            Return XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionDsc_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            uc = UserCodeCheckVisibility("TuitionApplicant_RemissionDsc")
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        ' Nothing or an empty description hides the field in Display mode.
                        If TuitionApplicant_RemissionDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A one-character string column by its VSEditor MaxLength.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_RemissionType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RemissionType Value)"
            Return TuitionApplicant_TuitionApplicantLK?.RemissionType
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_RemissionType_Label As String
        Get
            Dim Rtn As String = ""
            If UserGetLabelDsc("TuitionApplicant_RemissionType", Rtn) Then Return Rtn
            Return XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionType_Visible As Boolean
        Get
            Dim uc As TortenixCoreEnums.CheckVisibilityEnum
            uc = UserCodeCheckVisibility("TuitionApplicant_RemissionType")
            Select Case uc
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Visibility based on data
                    If ViewMode = ViewModeEnum.Display Then
                        ' An empty or Nothing remission type hides the field in Display mode; any
                        ' other mode shows it.
                        If TuitionApplicant_RemissionType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' No label, formatted or visibility property accompanies this value in the region.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property TuitionApplicant_RemissionValue As Single?
        Get
            ' The integer literal 1 is widened to Single? as the design-mode sample.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Gives Nothing when the lookup is Nothing or the column is empty, in the same way as
            ' the other nullable fields.
            Return TuitionApplicant_TuitionApplicantLK?.RemissionValue
        End Get
    End Property

#End Region


End Class
