' Exposes display-ready views of fields read from two related lookup records, a service type and a
' teacher, as part of the prospectus item view model. Each field comes as a set: a raw value read
' through the lookup with null propagation, an optional culture-formatted text for dates, a
' localized label, and a visibility flag. The formatted, label and visibility properties first ask
' an override hook keyed by the prefixed property name, and use their built-in rule only when the
' hook gives no answer. In design mode the raw values return fixed placeholders without reading
' the lookups, so the properties built on them still produce output.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel


#Region " CreatePage_General Properties "

    ''' <summary>
    ''' Decision shared by the _Visible properties in this region: a Hide or Show from
    ''' UserCodeCheckVisibility wins outright, and Notspecified defers to the view mode. In read
    ''' mode a field whose value is Nothing is hidden; in any other mode it is shown. Example: read
    ''' mode, no area set, hook returns Notspecified, result False.
    ''' </summary>
    Public ReadOnly Property ServiceType_Area_Visible As Boolean
        Get
            ' The key is the property name without its _Visible suffix, so override code must use
            ' exactly "ServiceType_Area".
            Select Case Me.UserCodeCheckVisibility("ServiceType_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.MVVM_READ
                            ' A record with no area is hidden only in read mode; edit modes still
                            ' show the field.
                            If Me.ServiceType_Area Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns a value that none of the three cases above match,
            ' and such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the table and column behind the value. The property itself is read-only
    ''' and takes its value from the service type lookup record.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom As DateTime?
        Get
            ' In design mode a fixed sample date is returned and the lookup is not touched, so
            ' previews of the formatted and visibility properties have a value to work with. CDate
            ' parses the literal using the current culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            ' The null-conditional ?. yields Nothing when ServiceType_ServiceTypeLK is not set, so
            ' callers must treat Nothing as having no date.
            Return Me.ServiceType_ServiceTypeLK?.InvoiceFrom
        End Get
    End Property
    ''' <summary>
    ''' Resolution order: hook text first, then the built-in date pattern, then the empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted As String
        Get
            ' The empty string serves both as the slot the hook may fill and as the result
            ' returned for a missing date.
            Dim result As String = ""
            ' When the hook returns True, the text it placed in result is returned unchanged and
            ' the built-in pattern is skipped.
            If Me.UserGetFormattedValue("ServiceType_InvoiceFrom", result) Then Return result
            If Me.ServiceType_InvoiceFrom IsNot Nothing Then
                ' dd-MMM-yy gives a two-digit day, the abbreviated month name of the UI culture
                ' and a two-digit year. Under an English UI culture, day 4 of month 1 in a year
                ' ending 07 reads 04-Jan-07. Because CurrentUICulture is used, the month name
                ' follows the display language rather than the formatting culture.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ServiceType_InvoiceFrom)
            End If
            ' A Nothing date with no hook text yields "", not a placeholder, so a bound text shows
            ' blank.
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Label text shown beside the InvoiceFrom value.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Label As String
        Get
            Dim result As String = ""
            ' The override lookup uses the prefixed property name, so service type and teacher
            ' fields with the same column name can be relabelled separately.
            If Me.UserGetLabelDsc("ServiceType_InvoiceFrom", result) Then Return result
            ' The language key is the bare column name, so every field that asks for the key
            ' InvoiceFrom shares one translation. The second argument is the default English text
            ' passed with the key.
            Return XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
        End Get
    End Property
    ''' <summary>
    ''' Same three-step rule as ServiceType_Area_Visible, applied to the invoice date.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_InvoiceFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.MVVM_READ
                            ' A missing service type lookup makes the value Nothing, so in read
                            ' mode the row disappears together with its label.
                            If Me.ServiceType_InvoiceFrom Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
            End Select
            ' Only a hook value outside Hide, Show and Notspecified ends up here.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Label for the archive field, with the same override-then-language-key order as the other
    ''' labels.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("ServiceType_Archive", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    ''' <summary>
    ''' Unlike the nullable fields, no value is tested here.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so with Notspecified the field is shown
                    ' in every view mode, read mode included.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only for a hook value not matched above.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Each TeacherID_ property reads the same TeacherID_TeacherLK lookup. When that lookup is not
    ''' set, the dates and Guids become Nothing, the strings Nothing and the Booleans False, all at
    ''' once.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted As DateTime?
        Get
            ' The design-mode sample date keeps the formatted and visibility properties from
            ' seeing Nothing in previews.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Return Me.TeacherID_TeacherLK?.DateStarted
        End Get
    End Property
    ''' <summary>
    ''' Same resolution order as ServiceType_InvoiceFrom_Formatted: hook, then dd-MMM-yy, then "".
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue("TeacherID_DateStarted", result) Then Return result
            If Me.TeacherID_DateStarted IsNot Nothing Then
                ' The value is formatted in the UI culture. The Nothing check above means the
                ' pattern is applied only to an actual date.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DateStarted)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateStarted_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TeacherID_DateStarted", result) Then Return result
            ' The fallback key DateStarted is not prefixed with TeacherID.
            Return XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
        End Get
    End Property
    ''' <summary>
    ''' In read mode a teacher with no start date, or no teacher lookup at all, hides this field.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.MVVM_READ
                            ' The getter is read again here, so in design mode the placeholder
                            ' date makes the field visible.
                            If Me.TeacherID_DateStarted Is Nothing Then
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
    ''' Read the same way as DateStarted. Nothing comes back either when the lookup is missing or
    ''' when the record itself carries Nothing.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            ' The null-conditional access keeps a missing teacher lookup from throwing.
            Return Me.TeacherID_TeacherLK?.DateFinished
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateFinished_Formatted As String
        Get
            Dim result As String = ""
            ' A True from the hook bypasses both the Nothing check and the date pattern.
            If Me.UserGetFormattedValue("TeacherID_DateFinished", result) Then Return result
            If Me.TeacherID_DateFinished IsNot Nothing Then
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DateFinished)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateFinished_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TeacherID_DateFinished", result) Then Return result
            Return XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
        End Get
    End Property
    ''' <summary>
    ''' The visibility rule matches DateStarted; only the tested value differs.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.MVVM_READ
                            ' With the hook silent and in read mode, a missing finish date hides
                            ' the row.
                            If Me.TeacherID_DateFinished Is Nothing Then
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
    ''' maxLength:=20 is passed to the attribute only. This getter neither trims nor checks the
    ''' returned string against it.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", maxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference As String
        Get
            ' String fields return a bracketed sample text in design mode, which is non-empty, so
            ' read-mode visibility keeps them shown in previews.
            If Bootstrapper.IsDesignMode Then Return "(PayReference Value)"

            ' Nothing is returned when the teacher lookup is not set.
            Return Me.TeacherID_TeacherLK?.PayReference
        End Get
    End Property
    Public ReadOnly Property TeacherID_PayReference_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TeacherID_PayReference", result) Then Return result
            Return XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
        End Get
    End Property
    ''' <summary>
    ''' String fields use a different layout: read mode returns False on an empty value, and every
    ''' other path falls through to the shared Return True.
    ''' </summary>
    Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.MVVM_READ
                            ' VB's = on strings treats Nothing as equal to "", so a missing lookup
                            ' and an empty pay reference both hide the field in read mode.
                            If Me.TeacherID_PayReference = "" Then Return False
                        ' The empty Case Else lets every non-read mode fall through to the Return
                        ' True below.
                        Case Else
                    End Select
                    ' Reached for Notspecified in any mode, unless the read-mode test above has
                    ' already returned.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Date field read from the teacher lookup. It is Nothing when that lookup is not set.
    ''' </summary>
    <VSEditor("tblTeacher", "DOB")>
    Public ReadOnly Property TeacherID_DOB As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Return Me.TeacherID_TeacherLK?.DOB
        End Get
    End Property
    Public ReadOnly Property TeacherID_DOB_Formatted As String
        Get
            Dim result As String = ""
            ' The hook may supply any text, for example a different date pattern, and that text is
            ' returned as is.
            If Me.UserGetFormattedValue("TeacherID_DOB", result) Then Return result
            If Me.TeacherID_DOB IsNot Nothing Then
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DOB)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DOB_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TeacherID_DOB", result) Then Return result
            ' Key and default text are both DOB.
            Return XperiosLanguage.GetLanguageString("DOB", "DOB")
        End Get
    End Property
    Public ReadOnly Property TeacherID_DOB_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.MVVM_READ
                            ' In read mode an unknown date of birth hides the row rather than
                            ' showing an empty value.
                            If Me.TeacherID_DOB Is Nothing Then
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
    ''' Boolean field: the view gives False both for an unqualified teacher and for a missing
    ''' lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean
        Get
            ' Design mode returns False, the same value a missing lookup produces.
            If Bootstrapper.IsDesignMode Then Return False

            ' ?. on a Boolean member yields a nullable Boolean, and If(..., False) collapses
            ' Nothing to False, so the property never returns Nothing.
            Return If(Me.TeacherID_TeacherLK?.QualifiedTeacher, False)
        End Get
    End Property
    Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TeacherID_QualifiedTeacher", result) Then Return result
            Return XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
        End Get
    End Property
    ''' <summary>
    ''' Booleans have no read-mode empty test, so a False value is still shown as an unticked state.
    ''' </summary>
    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_QualifiedTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else exists, so Notspecified means visible in every mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries maxLength:=12. As with the other string fields, this getter does not
    ''' enforce it.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", maxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DfEENo Value)"

            ' Passes the lookup's string through unchanged, or Nothing without a lookup.
            Return Me.TeacherID_TeacherLK?.DfEENo
        End Get
    End Property
    Public ReadOnly Property TeacherID_DfEENo_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TeacherID_DfEENo", result) Then Return result
            ' The default text is the one given here, spacing included. Override it through
            ' UserGetLabelDsc rather than by changing the key.
            Return XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
        End Get
    End Property
    Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_DfEENo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.MVVM_READ
                            ' Nothing and "" both count as empty under VB string equality, so
                            ' either one hides the field in read mode.
                            If Me.TeacherID_DfEENo = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' String field with maxLength:=30 on the attribute. The value is read from the teacher lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", maxLength:=30)>
    Public ReadOnly Property TeacherID_TravelBase As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TravelBase Value)"

            ' Returns Nothing when there is no teacher lookup.
            Return Me.TeacherID_TeacherLK?.TravelBase
        End Get
    End Property
    Public ReadOnly Property TeacherID_TravelBase_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TeacherID_TravelBase", result) Then Return result
            Return XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
        End Get
    End Property
    Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean
        Get
            ' Same string rule: the hook first, then read-mode emptiness.
            Select Case Me.UserCodeCheckVisibility("TeacherID_TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.MVVM_READ
                            ' An empty travel base hides the row in read mode only.
                            If Me.TeacherID_TravelBase = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Raw nullable Guid from the teacher lookup. This region builds no formatted text for it, only
    ''' a label and a visibility flag.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property TeacherID_Area As Guid?
        Get
            ' Design mode returns a fixed Guid parsed from a literal rather than Nothing, so
            ' read-mode visibility treats the field as set in previews.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Nothing when the teacher lookup is not set.
            Return Me.TeacherID_TeacherLK?.Area
        End Get
    End Property
    Public ReadOnly Property TeacherID_Area_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TeacherID_Area", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Area", "Area")
        End Get
    End Property
    Public ReadOnly Property TeacherID_Area_Visible As Boolean
        Get
            ' The nullable rule is used here, not the string rule: the test is Is Nothing.
            Select Case Me.UserCodeCheckVisibility("TeacherID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.MVVM_READ
                            ' Any non-Nothing Guid counts as present. The value itself is not
                            ' inspected, so even the design-mode Guid shows the field.
                            If Me.TeacherID_Area Is Nothing Then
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
    ''' Same shape as TeacherID_Area: a nullable Guid taken from the teacher lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property TeacherID_Faculty As Guid?
        Get
            ' Fixed design-time Guid, as for Area.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Me.TeacherID_TeacherLK?.Faculty
        End Get
    End Property
    Public ReadOnly Property TeacherID_Faculty_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TeacherID_Faculty", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Faculty", "Faculty")
        End Get
    End Property
    Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.MVVM_READ
                            ' In read mode a Faculty of Nothing hides the row.
                            If Me.TeacherID_Faculty Is Nothing Then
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
    ''' Nullable Guid taken from the teacher lookup's LineManager member.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property TeacherID_LineManager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' A missing lookup yields Nothing.
            Return Me.TeacherID_TeacherLK?.LineManager
        End Get
    End Property
    Public ReadOnly Property TeacherID_LineManager_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TeacherID_LineManager", result) Then Return result
            Return XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
        End Get
    End Property
    Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.MVVM_READ
                            ' As with the other Guid fields, only Nothing hides the row in read
                            ' mode.
                            If Me.TeacherID_LineManager Is Nothing Then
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
    ''' maxLength:=1000 on the attribute. The getter returns the lookup string without any length
    ''' handling.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherQualification", maxLength:=1000)>
    Public ReadOnly Property TeacherID_TeacherQualification As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherQualification Value)"

            ' Nothing without a teacher lookup, which the visibility check below treats as empty.
            Return Me.TeacherID_TeacherLK?.TeacherQualification
        End Get
    End Property
    Public ReadOnly Property TeacherID_TeacherQualification_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TeacherID_TeacherQualification", result) Then Return result
            Return XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
        End Get
    End Property
    Public ReadOnly Property TeacherID_TeacherQualification_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_TeacherQualification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.MVVM_READ
                            ' The read-mode emptiness test treats Nothing and "" alike.
                            If Me.TeacherID_TeacherQualification = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Long text field with maxLength:=10000 on the attribute. It is read the same way as the
    ''' shorter strings.
    ''' </summary>
    <VSEditor("tblTeacher", "BioText", maxLength:=10000)>
    Public ReadOnly Property TeacherID_BioText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BioText Value)"

            ' The lookup's text is returned unchanged, including any line breaks it holds.
            Return Me.TeacherID_TeacherLK?.BioText
        End Get
    End Property
    Public ReadOnly Property TeacherID_BioText_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TeacherID_BioText", result) Then Return result
            Return XperiosLanguage.GetLanguageString("BioText", "Bio Text")
        End Get
    End Property
    Public ReadOnly Property TeacherID_BioText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_BioText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.MVVM_READ
                            ' An empty biography hides the field in read mode, so no label is
                            ' shown above empty text.
                            If Me.TeacherID_BioText = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the teacher lookup. A missing lookup reads as False.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property TeacherID_VisionModerator As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            ' The If coalesce turns the nullable result of ?. into a plain Boolean.
            Return If(Me.TeacherID_TeacherLK?.VisionModerator, False)
        End Get
    End Property
    Public ReadOnly Property TeacherID_VisionModerator_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TeacherID_VisionModerator", result) Then Return result
            Return XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
        End Get
    End Property
    ''' <summary>
    ''' Shown in every mode unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag with the same coalesce-to-False handling as VisionModerator.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            ' A missing teacher lookup gives False, not Nothing.
            Return If(Me.TeacherID_TeacherLK?.VisionAdministrator, False)
        End Get
    End Property
    Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TeacherID_VisionAdministrator", result) Then Return result
            Return XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
        End Get
    End Property
    ''' <summary>
    ''' No read-mode test applies, because a Boolean field always has a value to display.
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_VisionAdministrator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable date from the teacher lookup. It has the full set of value, formatted text, label
    ''' and visibility.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property TeacherID_DBSCheck As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            ' Nothing when the lookup is not set.
            Return Me.TeacherID_TeacherLK?.DBSCheck
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue("TeacherID_DBSCheck", result) Then Return result
            If Me.TeacherID_DBSCheck IsNot Nothing Then
                ' The date is formatted dd-MMM-yy in the UI culture once the Nothing check has
                ' passed.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DBSCheck)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheck_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TeacherID_DBSCheck", result) Then Return result
            ' Key and default text are the same, with no space added.
            Return XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.MVVM_READ
                            ' In read mode a missing DBSCheck date hides the row.
                            If Me.TeacherID_DBSCheck Is Nothing Then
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
    ''' A second date from the teacher lookup, handled exactly like DBSCheck.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property TeacherID_DBSCheckSubmit As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            ' Nothing without a teacher lookup.
            Return Me.TeacherID_TeacherLK?.DBSCheckSubmit
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
        Get
            Dim result As String = ""
            ' The override key is the prefixed name TeacherID_DBSCheckSubmit.
            If Me.UserGetFormattedValue("TeacherID_DBSCheckSubmit", result) Then Return result
            If Me.TeacherID_DBSCheckSubmit IsNot Nothing Then
                ' The formatting is the same as for the other dates in this region.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DBSCheckSubmit)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TeacherID_DBSCheckSubmit", result) Then Return result
            Return XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewMode.MVVM_READ
                            ' With the hook silent, read mode shows this row only when a date is
                            ' present.
                            If Me.TeacherID_DBSCheckSubmit Is Nothing Then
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
    ''' String field with maxLength:=30 on the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", maxLength:=30)>
    Public ReadOnly Property TeacherID_DBSCheckRef As String
        Get
            ' Bracketed sample text in design mode.
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckRef Value)"

            ' The string is passed through, or Nothing without a teacher lookup.
            Return Me.TeacherID_TeacherLK?.DBSCheckRef
        End Get
    End Property
    ''' <summary>
    ''' Label text for the DBSCheckRef field.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
        Get
            Dim result As String = ""
            ' A hook result keyed TeacherID_DBSCheckRef replaces the default label.
            If Me.UserGetLabelDsc("TeacherID_DBSCheckRef", result) Then Return result
            ' Fallback translation looked up by the bare column name.
            Return XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
        End Get
    End Property


#End Region '************************************************************ End of CreatePage_General Properties

End Class
