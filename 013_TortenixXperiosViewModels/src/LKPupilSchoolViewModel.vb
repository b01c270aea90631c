' Wraps one pupil-school link record as a bindable view model. It exposes each field with a value
' property, a label and a visibility flag, and dates also get a formatted text. The record lives
' in the base class's LKBaseModel slot, and every getter reads through the typed
' LKPupilSchoolModel property, so nothing shows real data until EnsureItemLoadedAsync or the
' setter has filled that slot. In design mode, or while no model is set, the value getters return
' fixed sample values instead.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Holds no fields of its own; all state sits in the inherited LKBaseModel, so the base class and
''' this class share the same record.
''' </summary>
Public Class LKPupilSchoolViewModel
    Inherits LKBaseViewModel
    Implements ILKPupilSchoolViewModel
    Public Sub New()
        MyBase.New()
    End Sub


    ''' <summary>
    ''' The getter casts whatever the base slot holds, so the slot must only ever hold an
    ''' LKPupilSchoolModel or Nothing, or the cast fails; the setter announces the change under this
    ''' property's name only.
    ''' </summary>
    Public Property LKPupilSchoolModel As LKPupilSchoolModel Implements ILKPupilSchoolViewModel.LKPupilSchoolModel
        Get
            Return CType(Me.LKBaseModel, LKPupilSchoolModel)
        End Get
        Set(value As LKPupilSchoolModel)
            Me.LKBaseModel = value
            RaisePropertyChanged("LKPupilSchoolModel")
        End Set
    End Property

    ''' <summary>
    ''' Gives a fixed GUID in design mode or before loading, so callers never meet a null model
    ''' here.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilSchoolModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKPupilSchoolModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Label pattern used by every field: a user-supplied description from UserGetLabelDsc wins,
    ''' passed back through the ByRef LabelDsc; otherwise the language lookup runs with the field
    ''' key and an English fallback text.
    ''' </summary>
    Public ReadOnly Property PupilSchool_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilSchool", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilSchool", "Pupil School")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility pattern: Hide gives False, while Show and Notspecified both give True, so this
    ''' field is shown by default; any other enum value hides it.
    ''' </summary>
    Public ReadOnly Property PupilSchool_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilSchool")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable result: a fixed GUID in design mode or with no model, the model's SchoolID when it
    ''' has one, and Nothing otherwise.
    ''' </summary>
    Public ReadOnly Property SchoolID As Guid? Implements ILKPupilSchoolViewModel.SchoolID
        Get
            If Bootstrapper.IsDesignMode OrElse LKPupilSchoolModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If LKPupilSchoolModel IsNot Nothing Then
                If Me.LKPupilSchoolModel.SchoolID.HasValue Then Return Me.LKPupilSchoolModel.SchoolID
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SchoolID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no user rule, the field hides itself when no school is linked, unlike
                ' PupilID, which always shows.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If SchoolID Is Nothing Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilID As Guid Implements ILKPupilSchoolViewModel.PupilID
        Get
            ' PupilID is non-nullable, so a loaded model always supplies a value here.
            If Bootstrapper.IsDesignMode OrElse LKPupilSchoolModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKPupilSchoolModel.PupilID
        End Get
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EducationEstablishment As String Implements ILKPupilSchoolViewModel.EducationEstablishment
        Get
            ' The design-mode text lets a designer preview layout without data.
            If Bootstrapper.IsDesignMode OrElse LKPupilSchoolModel Is Nothing Then Return "(EducationEstablishment Value)"
            Return LKPupilSchoolModel.EducationEstablishment
        End Get
    End Property

    Public ReadOnly Property EducationEstablishment_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("EducationEstablishment", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property EducationEstablishment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' In Visual Basic, comparing to "" is also true for a Nothing string, so both a
                ' null and an empty establishment hide the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If EducationEstablishment = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property StartDate As Date Implements ILKPupilSchoolViewModel.StartDate
        Get
            ' Design-mode sample date; CDate parses this text using the current culture.
            If Bootstrapper.IsDesignMode OrElse LKPupilSchoolModel Is Nothing Then Return CDate("01-Jan-2000")
            Return LKPupilSchoolModel.StartDate
        End Get
    End Property

    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim FmtValue As String = ""
            If Not UserGetFormattedValue("StartDate", FmtValue) Then
                ' Fallback used only when UserGetFormattedValue supplies nothing; it uses the UI
                ' culture's month names, so 1 January 2000 becomes "01-Jan-00" under an English
                ' culture.
                FmtValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return FmtValue
        End Get
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("StartDate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' A StartDate equal to Date.MinValue is treated as unset and hidden unless a user
                ' rule says Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If StartDate = Date.MinValue Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property EndDate As Date? Implements ILKPupilSchoolViewModel.EndDate
        Get
            ' Unlike SchoolID, the design-mode value here is a real date rather than Nothing, so
            ' EndDate_Visible shows the field in the designer.
            If Bootstrapper.IsDesignMode OrElse LKPupilSchoolModel Is Nothing Then Return CDate("01-Jan-2000")

            If LKPupilSchoolModel IsNot Nothing Then
                If Me.LKPupilSchoolModel.EndDate.HasValue Then Return Me.LKPupilSchoolModel.EndDate
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim FmtValue As String = ""
            If Not UserGetFormattedValue("EndDate", FmtValue) Then
                ' A missing end date leaves FmtValue as the empty string instead of formatting
                ' Nothing.
                If EndDate Is Nothing Then
                Else
                    FmtValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
                End If
            End If
            Return FmtValue
        End Get
    End Property

    Public ReadOnly Property EndDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("EndDate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no user rule, an open-ended link with no end date hides this field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If EndDate Is Nothing Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Passes the display text on to the base class's GetDisplayName.
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Loads the record at most once per view model: if a model is already present, the ID argument
    ''' is ignored and an empty reply is returned without any server call.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As System.Guid) As Task(Of ServerReplyContext)
        If Me.LKPupilSchoolModel IsNot Nothing Then Return New ServerReplyContext 'already loaded

        Dim Proxy As New PupilSchoolProxy
        ' Fetches the record through the proxy's lookup call; nothing on this object changes until
        ' the reply arrives.
        Dim ReplyContext = Await Proxy.PupilSchoolLookupItemAsync(ID)
        ' On failure, the proxy reply is converted and returned, and the model stays Nothing, so a
        ' later call tries the lookup again.
        If Not ReplyContext.Success Then Return ReplyContext.ToServerReplyContext

        'load the model
        Me.LKPupilSchoolModel = ReplyContext.Model
        ' A fresh ServerReplyContext stands for success here, the same as the already-loaded case.
        Return New ServerReplyContext
    End Function

End Class
