' Exposes columns of the teacher record held in TeacherID_TeacherLK as read-only, display-ready
' properties of the group view model; the VSEditor attributes tie each one to a column of
' tblTeacher. Each field follows the same pattern: a value getter that reads the lookup through a
' null-conditional access and returns a fixed value when Bootstrapper.IsDesignMode is set, and a
' Label getter that lets UserGetLabelDsc override the language-pack text. Date fields and the
' category flags also get a Formatted getter that lets UserGetFormattedValue override the default
' formatting. Every field has a Visible getter driven by UserCodeCheckVisibility and ViewMode.
' Visible and Formatted call the value getter each time, so they reflect whatever
' TeacherID_TeacherLK holds at that moment, and nothing here is cached.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel


#Region "Data Properties"

#Region "TeacherID-TravelBase"

    ''' <summary>
    ''' The Visibility check for the property TeacherID-TravelBase
    ''' </summary>
    Public ReadOnly Property TeacherID_TravelBase_Visible() As Boolean
        Get
            ' Visibility rule shared by every _Visible property in this file: an explicit Hide or
            ' Show from UserCodeCheckVisibility wins outright, Notspecified falls back to the data
            ' check below, and any other result hides the field. The string passed must match the
            ' property's field name, because it is the only thing the hook receives to tell the
            ' fields apart.
            Select Case UserCodeCheckVisibility("TeacherID_TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only in Data mode can an empty value hide the field; in any other ViewMode
                    ' the field is shown whatever its value.
                    If ViewMode = ViewModeEnum.Data Then
                        ' In Visual Basic, comparing a Nothing string with "" using = gives True.
                        ' So a missing teacher lookup, which the null-conditional read turns into
                        ' Nothing, hides the field here just as an empty string does.
                        If TeacherID_TravelBase = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                ' Reached for any CheckVisibilityEnum value other than the three handled above.
                ' Such values hide the field, so a new enum member hides every field in this file
                ' until each Select here handles it.
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "TeacherID-Area"
    ''' <summary>
    ''' Read-only: the value comes from the teacher lookup and cannot be set through this view
    ''' model. The attribute names the tblTeacher column the property maps to.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property TeacherID_Area() As Nullable(Of Guid)
        Get
            ' In design mode a fixed Guid is returned without touching TeacherID_TeacherLK. That
            ' Nullable has HasValue True, so the designer treats the field as filled.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The ?. gives Nothing when TeacherID_TeacherLK is Nothing, so the property returns an
            ' empty Nullable instead of throwing; TeacherID_Area_Visible depends on this to hide
            ' the field in Data mode.
            Return TeacherID_TeacherLK?.Area

        End Get
    End Property

    Public ReadOnly Property TeacherID_Area_Label As String
        Get
            'Get a custom label
            Dim customLabel As String = ""
            ' UserGetLabelDsc fills customLabel and returns True when a custom label exists, and
            ' only then is that text used. Otherwise the language pack is asked for the field key,
            ' with English text as the second argument. Every _Label property in this file uses
            ' this same two-step lookup.
            If UserGetLabelDsc("TeacherID_Area", customLabel) Then Return customLabel
            'Return the standard language pack string
            Return XperiosLanguage.GetLanguageString("Area", "Area")
        End Get
    End Property

    Public ReadOnly Property TeacherID_Area_Visible() As Boolean
        Get
            ' The key "TeacherID_Area" must stay in step with the one used in the label and with
            ' any user code that answers for this field.
            Select Case UserCodeCheckVisibility("TeacherID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Data Then
                        ' A Guid? is tested with HasValue instead of comparing with "". An empty
                        ' Nullable is how both a missing lookup and an empty column reach this
                        ' property.
                        If TeacherID_Area.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID-Faculty"
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property TeacherID_Faculty() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same null-conditional read as Area: with no teacher lookup loaded, Faculty is an
            ' empty Nullable and its field is hidden in Data mode.
            Return TeacherID_TeacherLK?.Faculty

        End Get
    End Property

    Public ReadOnly Property TeacherID_Faculty_Label As String
        Get
            'Get a custom label
            Dim customLabel As String = ""
            If UserGetLabelDsc("TeacherID_Faculty", customLabel) Then Return customLabel
            'Return the standard language pack string
            Return XperiosLanguage.GetLanguageString("Faculty", "Faculty")
        End Get
    End Property

    Public ReadOnly Property TeacherID_Faculty_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Data Then
                        ' Hidden only when Faculty has no value; any Guid, whatever it is, counts
                        ' as filled.
                        If TeacherID_Faculty.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID-LineManager"
    ''' <summary>
    ''' LineManager mirrors Area and Faculty: a Nullable Guid from the lookup, an overridable label,
    ''' and a Visible check on HasValue.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property TeacherID_LineManager() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TeacherID_TeacherLK?.LineManager

        End Get
    End Property

    Public ReadOnly Property TeacherID_LineManager_Label As String
        Get
            'Get a custom label
            Dim customLabel As String = ""
            If UserGetLabelDsc("TeacherID_LineManager", customLabel) Then Return customLabel
            'Return the standard language pack string
            Return XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
        End Get
    End Property

    Public ReadOnly Property TeacherID_LineManager_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Data Then
                        ' An empty LineManager hides the field only in Data mode; other view modes
                        ' still show it.
                        If TeacherID_LineManager.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID-TeacherQualification"
    ''' <summary>
    ''' The attribute records a MaxLength of 1000 for the column. This getter does no trimming, so
    ''' the lookup's text is returned as it is.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_TeacherQualification() As String
        Get
            ' The design-mode text is not empty, so the Visible check below treats the field as
            ' filled while designing.
            If Bootstrapper.IsDesignMode Then Return "(TeacherQualification Value)"
            Return TeacherID_TeacherLK?.TeacherQualification

        End Get
    End Property

    Public ReadOnly Property TeacherID_TeacherQualification_Label As String
        Get
            'Get a custom label
            Dim customLabel As String = ""
            If UserGetLabelDsc("TeacherID_TeacherQualification", customLabel) Then Return customLabel
            'Return the standard language pack string
            Return XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
        End Get
    End Property

    Public ReadOnly Property TeacherID_TeacherQualification_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_TeacherQualification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Data Then
                        ' As with TravelBase, a Nothing string from a missing lookup compares
                        ' equal to "", so both cases hide the field in Data mode.
                        If TeacherID_TeacherQualification = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID-BioText"
    ''' <summary>
    ''' BioText follows the same string pattern as TeacherQualification, with a MaxLength of 10000
    ''' recorded on the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
    Public ReadOnly Property TeacherID_BioText() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BioText Value)"
            Return TeacherID_TeacherLK?.BioText

        End Get
    End Property

    Public ReadOnly Property TeacherID_BioText_Label As String
        Get
            'Get a custom label
            Dim customLabel As String = ""
            If UserGetLabelDsc("TeacherID_BioText", customLabel) Then Return customLabel
            'Return the standard language pack string
            Return XperiosLanguage.GetLanguageString("BioText", "Bio Text")
        End Get
    End Property

    Public ReadOnly Property TeacherID_BioText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_BioText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Data Then
                        ' An empty or missing bio hides the field in Data mode only.
                        If TeacherID_BioText = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID-VisionModerator"
    ''' <summary>
    ''' A plain Boolean has no empty state, so the getter itself must turn a missing lookup into a
    ''' definite value.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property TeacherID_VisionModerator() As Boolean
        Get
            ' In Visual Basic, Nothing converted to Boolean is False, so design mode returns
            ' False.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' TeacherID_TeacherLK?.VisionModerator is a nullable Boolean. If(..., False) turns a
            ' missing lookup into False, so callers never see an empty value.
            Return If(TeacherID_TeacherLK?.VisionModerator, False)

        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionModerator_Label As String
        Get
            'Get a custom label
            Dim customLabel As String = ""
            If UserGetLabelDsc("TeacherID_VisionModerator", customLabel) Then Return customLabel
            'Return the standard language pack string
            Return XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionModerator_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, because False is a real value for this flag and
                    ' not a sign of missing data. The field is therefore shown in every view mode
                    ' unless the hook says Hide or returns an unhandled value.
                    If ViewMode = ViewModeEnum.Data Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID-VisionAdministrator"
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property TeacherID_VisionAdministrator() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' Same folding as VisionModerator: with no teacher lookup, the property reads False,
            ' which cannot be told apart from a stored False.
            Return If(TeacherID_TeacherLK?.VisionAdministrator, False)

        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
        Get
            'Get a custom label
            Dim customLabel As String = ""
            If UserGetLabelDsc("TeacherID_VisionAdministrator", customLabel) Then Return customLabel
            'Return the standard language pack string
            Return XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionAdministrator_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_VisionAdministrator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True here too, so only the user hook can remove this
                    ' field.
                    If ViewMode = ViewModeEnum.Data Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID-DBSCheck"
    ''' <summary>
    ''' This is the first of five Nullable date fields in this file. Each adds a Formatted property
    ''' to the value, label and visibility members.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property TeacherID_DBSCheck() As Nullable(Of Date)
        Get
            ' CDate parses this text using the current culture. The result has a value, so the
            ' Formatted and Visible getters both take their filled-value paths in the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return TeacherID_TeacherLK?.DBSCheck

        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
        Get
            'Check for custom formatting.
            Dim customValue As String = ""
            ' When UserGetFormattedValue returns True, whatever it put in customValue is returned
            ' unchanged. Otherwise a set date is formatted as dd-MMM-yy with CurrentUICulture:
            ' two-digit day, the culture's abbreviated month name and a two-digit year, so the
            ' month text follows the UI language.
            If UserGetFormattedValue("TeacherID_DBSCheck", customValue) Then Return customValue
            'Default formatting.
            If TeacherID_DBSCheck.HasValue Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheck)
            ' Reached when the hook declined and the date is empty. It returns customValue, which
            ' is "" unless the hook wrote to it while returning False.
            Return customValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheck_Label As String
        Get
            'Get a custom label
            Dim customLabel As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheck", customLabel) Then Return customLabel
            'Return the standard language pack string
            Return XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheck_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Data Then
                        ' Visibility reads the raw Nullable, not the Formatted text, so a custom
                        ' formatter that returns "" does not hide a date that is set.
                        If TeacherID_DBSCheck.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID-DBSCheckSubmit"
    ''' <summary>
    ''' DBSCheckSubmit repeats the DBSCheck pattern: a Nullable date from the lookup, with
    ''' hook-first formatting and a HasValue visibility test.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property TeacherID_DBSCheckSubmit() As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return TeacherID_TeacherLK?.DBSCheckSubmit

        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
        Get
            'Check for custom formatting.
            Dim customValue As String = ""
            ' The key passed to the formatting hook must match this field's name, or the hook's
            ' output for another field would be used.
            If UserGetFormattedValue("TeacherID_DBSCheckSubmit", customValue) Then Return customValue
            'Default formatting.
            If TeacherID_DBSCheckSubmit.HasValue Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheckSubmit)
            ' As with DBSCheck, this returns the hook's leftover customValue, normally "", when no
            ' date is set.
            Return customValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
        Get
            'Get a custom label
            Dim customLabel As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheckSubmit", customLabel) Then Return customLabel
            'Return the standard language pack string
            Return XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Data Then
                        If TeacherID_DBSCheckSubmit.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID-DBSCheckRef"
    ''' <summary>
    ''' DBSCheckRef is a string column with a MaxLength of 30 recorded on the attribute; the getter
    ''' returns it unchanged.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property TeacherID_DBSCheckRef() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckRef Value)"
            Return TeacherID_TeacherLK?.DBSCheckRef

        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
        Get
            'Get a custom label
            Dim customLabel As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheckRef", customLabel) Then Return customLabel
            'Return the standard language pack string
            Return XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Data Then
                        ' A Nothing reference from a missing lookup equals "" in Visual Basic, so
                        ' the field hides in Data mode.
                        If TeacherID_DBSCheckRef = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID-DBSFormSentToContactDate"
    ''' <summary>
    ''' Another Nullable date from the teacher lookup, following the DBSCheck pattern member for
    ''' member.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate() As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return TeacherID_TeacherLK?.DBSFormSentToContactDate

        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
        Get
            'Check for custom formatting.
            Dim customValue As String = ""
            ' Hook first; the default dd-MMM-yy formatting runs only when the hook returns False.
            If UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", customValue) Then Return customValue
            'Default formatting.
            If TeacherID_DBSFormSentToContactDate.HasValue Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
            Return customValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
        Get
            'Get a custom label
            Dim customLabel As String = ""
            If UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", customLabel) Then Return customLabel
            'Return the standard language pack string
            Return XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Data Then
                        ' Hidden in Data mode while no date is set; in every other view mode it is
                        ' shown.
                        If TeacherID_DBSFormSentToContactDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID-DBSFormReturnedFromContactDate"
    ''' <summary>
    ''' Another Nullable date following the DBSCheck pattern.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate() As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return TeacherID_TeacherLK?.DBSFormReturnedFromContactDate

        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
        Get
            'Check for custom formatting.
            Dim customValue As String = ""
            ' Custom formatting wins over the default date format whenever the hook returns True,
            ' even if the date is empty.
            If UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", customValue) Then Return customValue
            'Default formatting.
            If TeacherID_DBSFormReturnedFromContactDate.HasValue Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
            Return customValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
        Get
            'Get a custom label
            Dim customLabel As String = ""
            If UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", customLabel) Then Return customLabel
            'Return the standard language pack string
            Return XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Data Then
                        If TeacherID_DBSFormReturnedFromContactDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID-DBSCheckNotes"
    ''' <summary>
    ''' A free-text column with a MaxLength of 255 recorded on the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_DBSCheckNotes() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckNotes Value)"
            Return TeacherID_TeacherLK?.DBSCheckNotes

        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
        Get
            'Get a custom label
            Dim customLabel As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheckNotes", customLabel) Then Return customLabel
            'Return the standard language pack string
            Return XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckNotes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Data Then
                        ' Empty or missing notes hide the field in Data mode.
                        If TeacherID_DBSCheckNotes = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID-EWCRegistrationExpires"
    ''' <summary>
    ''' The last date field; it follows the same pattern, with the expiry read from the lookup as a
    ''' Nullable date.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationExpires")>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires() As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return TeacherID_TeacherLK?.EWCRegistrationExpires

        End Get
    End Property

    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Formatted As String
        Get
            'Check for custom formatting.
            Dim customValue As String = ""
            ' Hook first, then the default dd-MMM-yy formatting with the UI culture, then
            ' customValue when no date is set.
            If UserGetFormattedValue("TeacherID_EWCRegistrationExpires", customValue) Then Return customValue
            'Default formatting.
            If TeacherID_EWCRegistrationExpires.HasValue Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_EWCRegistrationExpires)
            Return customValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Label As String
        Get
            'Get a custom label
            Dim customLabel As String = ""
            If UserGetLabelDsc("TeacherID_EWCRegistrationExpires", customLabel) Then Return customLabel
            'Return the standard language pack string
            Return XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
        End Get
    End Property

    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Data Then
                        If TeacherID_EWCRegistrationExpires.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "TeacherID-EWCRegistrationCategory"
    ''' <summary>
    ''' An Integer that the Formatted getter treats as a set of
    ''' TeacherModel.EWCRegistrationCategoryEnum bits, not as a single choice.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationCategory")>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            ' If(..., 0) turns a missing lookup into 0, so the bit tests below always get an
            ' Integer.
            Return If(TeacherID_TeacherLK?.EWCRegistrationCategory, 0)

        End Get
    End Property

    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Formatted As String
        Get
            'Check for custom formatting.
            Dim customValue As String = ""
            ' When the hook returns True, its text is returned and none of the flag checks below
            ' run.
            If UserGetFormattedValue("TeacherID_EWCRegistrationCategory", customValue) Then Return customValue
            'Default formatting.
            Dim temp As String = customValue
            ' Each check ANDs the value with one enum member, and Visual Basic treats a nonzero
            ' result as True, so a name is added whenever that member's bits are present. Names
            ' are joined with " And " in the order of these blocks, not by numeric value: if only
            ' the SchoolTeacher and FETeacher checks match, the result is "SchoolTeacher And FE
            ' Teacher".
            If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.None Then
                If temp <> "" Then temp &= " And "
                temp &= "None"
            End If
            If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolTeacher Then
                If temp <> "" Then temp &= " And "
                temp &= "SchoolTeacher"
            End If
            ' The text added here is fixed in code and differs from the member name. Only these
            ' strings control what users see, and they do not go through the language pack.
            If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionLearningSupportWorker Then
                If temp <> "" Then temp &= " And "
                temp &= "Independent Special Post-16 Institution Learning Support Worker"
            End If
            If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthWorker Then
                If temp <> "" Then temp &= " And "
                temp &= "Youth Worker"
            End If
            If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.PrincipalsAndSeniorLeadersInFurtherEducation Then
                If temp <> "" Then temp &= " And "
                temp &= "Principals and senior leaders in further education"
            End If
            If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependantSchoolTeacher Then
                If temp <> "" Then temp &= " And "
                temp &= "IndependantSchoolTeacher"
            End If
            If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FELearningSupportWorker Then
                If temp <> "" Then temp &= " And "
                temp &= "FE Learning Support Worker"
            End If
            If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolLearningSupportWorker Then
                If temp <> "" Then temp &= " And "
                temp &= "School Learning Support Worker"
            End If
            If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.AdultLearningPractitioners Then
                If temp <> "" Then temp &= " And "
                temp &= "Adult learning practitioners"
            End If
            If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionTeacher Then
                If temp <> "" Then temp &= " And "
                temp &= "Independent Special Post-16 Institution Teacher"
            End If
            If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthSupportWorker Then
                If temp <> "" Then temp &= " And "
                temp &= "Youth Support Worker"
            End If
            If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSchoolLearningSupportWorker Then
                If temp <> "" Then temp &= " And "
                temp &= "Independent School Learning Support Worker"
            End If
            If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.WorkBasedLearningPractitioner Then
                If temp <> "" Then temp &= " And "
                temp &= "Work Based Learning Practitioner"
            End If
            If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FETeacher Then
                If temp <> "" Then temp &= " And "
                temp &= "FE Teacher"
            End If
            ' When no check matches, this returns customValue unchanged, normally "".
            Return temp
        End Get
    End Property

    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Label As String
        Get
            'Get a custom label
            Dim customLabel As String = ""
            If UserGetLabelDsc("TeacherID_EWCRegistrationCategory", customLabel) Then Return customLabel
            'Return the standard language pack string
            Return XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
        End Get
    End Property

    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Visible() As Boolean
        Get
            ' The same hook-first visibility rule as the other fields; only the Notspecified test
            ' differs.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Data Then
                        ' Hidden in Data mode only when the value equals None exactly. Any other
                        ' value, including a combination of flags, shows the field, whatever the
                        ' Formatted text turns out to be.
                        If TeacherID_EWCRegistrationCategory = TeacherModel.EWCRegistrationCategoryEnum.None Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#End Region

End Class
