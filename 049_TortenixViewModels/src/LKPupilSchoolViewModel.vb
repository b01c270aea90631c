' Presents one pupil-school lookup record for display, with a value, a label and a visibility
' property for each field, plus formatted text for the two dates. Value getters read from
' LKPupilSchoolModel and return placeholder values in design mode or when no model is loaded.
' Labels prefer a user-defined description and otherwise use a language string with an English
' default. Visibility follows UserCodeCheckVisibility, where USER_SELECT hides some fields only
' when they are empty. GetItem is the only member here that assigns the model, so it must complete
' before the getters return real data.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels

Public Class LKPupilSchoolViewModel
    Inherits LKBaseViewModel
    Implements ILKPupilSchoolViewModel

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Holds the loaded record. It stays Nothing until GetItem succeeds or a caller sets it, and
    ''' every value getter checks it for Nothing before reading it.
    ''' </summary>
    Public Property LKPupilSchoolModel As LKPupilSchoolModel Implements ILKPupilSchoolViewModel.LKPupilSchoolModel

    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' In design mode, or with no record loaded, this returns the all-zero GUID rather than
            ' dereferencing a missing model.
            If Bootstrapper.isDesignMode OrElse Me.LKPupilSchoolModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKPupilSchoolModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property PupilSchool_Label As String
        Get
            Dim LabelDsc As String = ""
            ' When UserGetLabelDsc returns False, the label comes from Language.GetLanguageString,
            ' keyed by the field name, with the English text passed as the second argument. The
            ' other _Label properties follow the same pattern.
            If Me.UserGetLabelDsc("PupilSchool", LabelDsc) = False Then
                LabelDsc = Language.GetLanguageString("PupilSchool", "Pupil School")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilSchool_Visible As Boolean
        Get
            ' A visibility result outside these three cases falls through to the final Return
            ' False. For this field, USER_SELECT shows it unconditionally because it has no value
            ' of its own to test.
            Select Case Me.UserCodeCheckVisibility("PupilSchool")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USER_SELECT : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SchoolID As System.Guid? Implements ILKPupilSchoolViewModel.SchoolID
        Get
            ' The nullable result is never Nothing in design mode or with no model, because the
            ' all-zero GUID is returned instead. As a result, SchoolID_Visible under USER_SELECT
            ' shows the field in those states.
            If Bootstrapper.isDesignMode OrElse Me.LKPupilSchoolModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Both branches hand back the model's nullable value unchanged, so a missing
                ' school gives Nothing.
                If Me.LKPupilSchoolModel.SchoolID.HasValue Then
                    Return Me.LKPupilSchoolModel.SchoolID
                Else
                    Return Nothing
                End If

            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("SchoolID", LabelDsc) = False Then
                LabelDsc = Language.GetLanguageString("SchoolID", "School ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USER_SELECT
                    ' Under USER_SELECT the field is shown only when a school is actually set.
                    If Me.SchoolID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilID As System.Guid Implements ILKPupilSchoolViewModel.PupilID
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKPupilSchoolModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKPupilSchoolModel.PupilID
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID", LabelDsc) = False Then
                LabelDsc = Language.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USER_SELECT : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EducationEstablishment As String Implements ILKPupilSchoolViewModel.EducationEstablishment
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKPupilSchoolModel Is Nothing Then
                Return "(EducationEstablishment Value)"
            Else
                Return Me.LKPupilSchoolModel.EducationEstablishment
            End If
        End Get
    End Property

    Public ReadOnly Property EducationEstablishment_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("EducationEstablishment", LabelDsc) = False Then
                LabelDsc = Language.GetLanguageString("EducationEstablishment", "Education Establishment")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property EducationEstablishment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USER_SELECT
                    ' VB string equality treats Nothing as equal to "", so a Nothing establishment
                    ' also hides the field under USER_SELECT.
                    If Me.EducationEstablishment = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StartDate As Date Implements ILKPupilSchoolViewModel.StartDate
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKPupilSchoolModel Is Nothing Then
                ' The string literal is implicitly converted to a Date at run time to serve as a
                ' design-time placeholder.
                Return "01-Jan-2000"
            Else
                Return Me.LKPupilSchoolModel.StartDate
            End If
        End Get
    End Property

    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("StartDate", FormattedValue) = False Then
                ' The fallback format uses the UI culture's month names. For example, 5 March 2021
                ' under an English culture gives "05-Mar-21".
                FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDate)
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("StartDate", LabelDsc) = False Then
                LabelDsc = Language.GetLanguageString("StartDate", "Start Date")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES : Return True
                ' Comparing a non-nullable Date with Nothing tests for the default value, midnight
                ' 1 January 0001. The field is hidden only for that default date.
                Case TortenixCoreEnums.CheckVisibilityEnum.USER_SELECT : If Me.StartDate = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EndDate As Date? Implements ILKPupilSchoolViewModel.EndDate
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKPupilSchoolModel Is Nothing Then
                ' As with StartDate, design mode yields a placeholder date rather than Nothing, so
                ' EndDate_Visible shows the field there under USER_SELECT.
                Return "01-Jan-2000"
            Else
                If Me.LKPupilSchoolModel.EndDate.HasValue Then
                    Return Me.LKPupilSchoolModel.EndDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("EndDate", FormattedValue) = False Then
                ' When there is no end date and no user formatting, FormattedValue keeps its
                ' initial "" and an empty string is returned.
                If Me.EndDate IsNot Nothing Then FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EndDate)
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property EndDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("EndDate", LabelDsc) = False Then
                LabelDsc = Language.GetLanguageString("EndDate", "End Date")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES : Return True
                ' Under USER_SELECT an open-ended record, meaning one with no end date, hides this
                ' field.
                Case TortenixCoreEnums.CheckVisibilityEnum.USER_SELECT : If Me.EndDate Is Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' A custom abbreviation from GetAbbrv wins. Only an empty result causes one to be
            ' derived from DisplayName through CoreFunctions.GetAbbreviation.
            Dim Abbrv As String = GetAbbrv()
            If Abbrv = "" Then Abbrv = CoreFunctions.GetAbbreviation(Me.DisplayName)
            Return Abbrv
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The display name comes entirely from GetDisplayName and is not built from this
            ' record's fields.
            Dim Dsc As String = GetDisplayName()
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' Loads the record for ID through a new PupilSchoolProxy. On failure it returns the proxy's
    ''' reply converted to a ServerReplyContext and leaves LKPupilSchoolModel as it was, so any
    ''' previously loaded record stays visible. On success it stores the model and returns a new
    ''' ServerReplyContext.
    ''' </summary>
    Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim _PupilSchoolProxy As PupilSchoolProxy = New PupilSchoolProxy
        Dim GetItemReply As ServerLKModelReplyContext(Of LKPupilSchoolModel) = Await _PupilSchoolProxy.PupilSchoolLookupItemAsync(ID, False)

        If GetItemReply.Success = False Then Return GetItemReply.ToServerReplyContext

        ' The getters above read this property on every access, so values, visibilities and
        ' formatted dates reflect the new record from here on.
        Me.LKPupilSchoolModel = GetItemReply.Model

        Return New ServerReplyContext
    End Function

End Class
