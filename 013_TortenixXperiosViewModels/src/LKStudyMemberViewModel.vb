' Presents one study member lookup record to the UI. It wraps a model held in the base view model
' and gives each field a value property, a _Label text and a _Visible flag. Value getters read the
' wrapped model, but in design mode or before a model is set they return sample values instead.
' Labels prefer a user-defined description from UserGetLabelDsc and otherwise fall back to
' XperiosLanguage, and visibility follows UserCodeCheckVisibility, where optional and text fields
' hide themselves while empty if no rule is set. EnsureItemLoadedAsync must run, or the model be
' assigned, before the value properties return real data.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Extends the pupil activity view model, so the study member model lives in the base's LKBaseModel
''' slot rather than in a field of its own.
''' </summary>
Public Class LKStudyMemberViewModel
    Inherits LKPupilActivityViewModel
    Implements ILKStudyMemberViewModel

    ''' <summary>
    ''' Typed view of MyBase.LKBaseModel. The getter casts with CType, so it returns Nothing when
    ''' nothing is loaded and throws InvalidCastException if the base holds a model of another type.
    ''' </summary>
    Public Property LKStudyMemberModel As LKStudyMemberModel Implements ILKStudyMemberViewModel.LKStudyMemberModel
        Get
            Return CType(Me.LKBaseModel, LKStudyMemberModel)
        End Get
        Set(value As LKStudyMemberModel)
            MyBase.LKBaseModel = value
            ' The setter itself raises PropertyChanged for this name only, not for the field
            ' properties that read from the model.
            RaisePropertyChanged("LKStudyMemberModel")
        End Set
    End Property


    ''' <summary>
    ''' Overrides the base ID so it comes from the study member model. Design mode and an unloaded
    ''' model both yield the placeholder Guid instead of dereferencing Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKStudyMemberModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Same label rule as every _Label property here. UserGetLabelDsc fills labeltext and returns
    ''' True when a user-defined label exists; otherwise the language string for the field key is
    ''' used, so a user label always wins over the translated default.
    ''' </summary>
    Public ReadOnly Property StudyMember_Label As String
        Get
            Dim labeltext As String = ""
            If UserGetLabelDsc("StudyMember", labeltext) = False Then
                labeltext = XperiosLanguage.GetLanguageString("StudyMember", "Study Member")
            End If
            Return labeltext
        End Get
    End Property

    Public ReadOnly Property StudyMember_Visible As Boolean
        Get
            ' Required fields map Hide to False and both Show and Notspecified to True, so they
            ' appear unless a rule hides them. Any other enum value hides the field.
            Select Case UserCodeCheckVisibility("StudyMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Study is read through the model's LKPupilActivityModel form, where it is stored as a
    ''' nullable value.
    ''' </summary>
    Public ReadOnly Property Study As Guid Implements ILKStudyMemberViewModel.Study
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' .Value throws InvalidOperationException when the model's Study is empty, so a loaded
            ' model is expected to carry a Study.
            Return CType(LKStudyMemberModel, LKPupilActivityModel).Study.Value
        End Get
    End Property

    Public ReadOnly Property Study_Label As String
        Get
            Dim labeltext As String = ""
            If UserGetLabelDsc("Study", labeltext) = False Then
                labeltext = XperiosLanguage.GetLanguageString("Study", "Study")
            End If
            Return labeltext
        End Get
    End Property

    Public ReadOnly Property Study_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In design mode this returns the placeholder Guid rather than Nothing, so
    ''' AuditionApplicant_Visible sees a value and shows the field in the designer.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant As Guid? Implements ILKStudyMemberViewModel.AuditionApplicant
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKStudyMemberModel IsNot Nothing Then
                If LKStudyMemberModel.AuditionApplicant.HasValue = True Then
                    Return LKStudyMemberModel.AuditionApplicant
                End If
            End If
            ' A loaded model without an applicant yields Nothing, and that is what lets
            ' AuditionApplicant_Visible hide the field.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Label As String
        Get
            Dim labeltext As String = ""
            If UserGetLabelDsc("AuditionApplicant", labeltext) = False Then
                labeltext = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            End If
            Return labeltext
        End Get
    End Property

    ''' <summary>
    ''' For optional fields, Notspecified falls through to a data check. For example, with no
    ''' visibility rule and a model whose AuditionApplicant is Nothing the result is False, while a
    ''' rule of Show displays the empty field anyway.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If AuditionApplicant.HasValue = False Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode and an unloaded model return a bracketed sample text so the designer has
    ''' something to lay out.
    ''' </summary>
    Public ReadOnly Property Notes As String Implements ILKStudyMemberViewModel.Notes
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyMemberModel Is Nothing Then
                Return "(Notes Value)"
            End If
            Return LKStudyMemberModel.Notes
        End Get
    End Property

    Public ReadOnly Property Notes_Label As String
        Get
            Dim labeltext As String = ""
            If UserGetLabelDsc("Notes", labeltext) = False Then
                labeltext = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return labeltext
        End Get
    End Property

    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB's string = treats Nothing as equal to "", so a null note and an empty
                    ' note both hide the field when no rule is set.
                    If Notes = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcceptDate As DateTime? Implements ILKStudyMemberViewModel.AcceptDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyMemberModel Is Nothing Then
                ' The string literal becomes a DateTime? through VB's implicit conversion. This
                ' value is only seen in the designer or before a model is loaded.
                Return "01-Jan-2000"
            End If
            If LKStudyMemberModel IsNot Nothing Then
                If LKStudyMemberModel.AcceptDate.HasValue = True Then
                    Return LKStudyMemberModel.AcceptDate
                End If
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Text for displaying the accept date. A user format from UserGetFormattedValue wins when it
    ''' returns True; otherwise the date is written as a two-digit day, an abbreviated month name
    ''' and a two-digit year, and a missing date leaves the empty string.
    ''' </summary>
    Public ReadOnly Property AcceptDate_Formatted As String
        Get
            Dim FormatStr As String = ""

            If UserGetFormattedValue("AcceptDate", FormatStr) = False Then
                If AcceptDate.HasValue Then
                    ' CurrentUICulture is passed, so the month abbreviation follows the UI
                    ' language rather than the regional format culture.
                    FormatStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcceptDate)
                End If
            End If

            Return FormatStr
        End Get
    End Property


    Public ReadOnly Property AcceptDate_Label As String
        Get
            Dim labeltext As String = ""
            If UserGetLabelDsc("AcceptDate", labeltext) = False Then
                labeltext = XperiosLanguage.GetLanguageString("AcceptDate", "Accept Date")
            End If
            Return labeltext
        End Get
    End Property

    Public ReadOnly Property AcceptDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcceptDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Follows the AuditionApplicant_Visible pattern: a missing accept date hides
                    ' the field when no rule is set, while design mode's sample date keeps it
                    ' visible.
                    If AcceptDate.HasValue = False Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OfferInfo As String Implements ILKStudyMemberViewModel.OfferInfo
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyMemberModel Is Nothing Then
                Return "(OfferInfo Value)"
            End If
            Return LKStudyMemberModel.OfferInfo
        End Get
    End Property

    Public ReadOnly Property OfferInfo_Label As String
        Get
            Dim labeltext As String = ""
            If UserGetLabelDsc("OfferInfo", labeltext) = False Then
                labeltext = XperiosLanguage.GetLanguageString("OfferInfo", "Offer Info")
            End If
            Return labeltext
        End Get
    End Property

    Public ReadOnly Property OfferInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A null or empty offer text hides the field when no rule is set, by the same
                    ' string comparison as Notes_Visible.
                    If OfferInfo = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember As Guid? Implements ILKStudyMemberViewModel.PreviousStudyMember
        Get
            ' Design mode returns the placeholder Guid here as well, so the field stays visible in
            ' the designer.
            If Bootstrapper.IsDesignMode OrElse LKStudyMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKStudyMemberModel IsNot Nothing Then
                If LKStudyMemberModel.PreviousStudyMember.HasValue = True Then
                    Return LKStudyMemberModel.PreviousStudyMember
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Label As String
        Get
            Dim labeltext As String = ""
            If UserGetLabelDsc("PreviousStudyMember", labeltext) = False Then
                labeltext = XperiosLanguage.GetLanguageString("PreviousStudyMember", "Previous Study Member")
            End If
            Return labeltext
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hides the previous study member field when none is recorded and no rule says
                    ' otherwise.
                    If PreviousStudyMember.HasValue = False Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StudyDsc As String Implements ILKStudyMemberViewModel.StudyDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyMemberModel Is Nothing Then
                Return "(StudyDsc Value)"
            End If
            Return LKStudyMemberModel.StudyDsc
        End Get
    End Property

    Public ReadOnly Property StudyDsc_Label As String
        Get
            Dim labeltext As String = ""
            If UserGetLabelDsc("StudyDsc", labeltext) = False Then
                ' StudyDsc's fallback label is the same text as Study's, so both fields show the
                ' same default caption unless a user label tells them apart.
                labeltext = XperiosLanguage.GetLanguageString("StudyDsc", "Study")
            End If
            Return labeltext
        End Get
    End Property

    Public ReadOnly Property StudyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If StudyDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AcademicYear is a non-nullable Guid read straight from the model, with no HasValue step.
    ''' </summary>
    Public ReadOnly Property AcademicYear As Guid Implements ILKStudyMemberViewModel.AcademicYear
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyMemberModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKStudyMemberModel.AcademicYear
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim labeltext As String = ""
            If UserGetLabelDsc("AcademicYear", labeltext) = False Then
                labeltext = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return labeltext
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule the academic year is always shown, since a non-nullable Guid
                    ' gives no empty case to test.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc As String Implements ILKStudyMemberViewModel.ServiceTypeDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyMemberModel Is Nothing Then
                Return "(ServiceTypeDsc Value)"
            End If
            Return LKStudyMemberModel.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_Label As String
        Get
            Dim labeltext As String = ""
            If UserGetLabelDsc("ServiceTypeDsc", labeltext) = False Then
                labeltext = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return labeltext
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ServiceTypeDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns category 1 as a sample value; with a model loaded the byte is passed
    ''' through unchanged.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory As Byte Implements ILKStudyMemberViewModel.ServiceTypeCategory
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyMemberModel Is Nothing Then
                Return 1
            End If
            Return LKStudyMemberModel.ServiceTypeCategory
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim labeltext As String = ""
            If UserGetLabelDsc("ServiceTypeCategory", labeltext) = False Then
                labeltext = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return labeltext
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The category is a plain byte, so with no rule it is shown whatever its
                    ' value, including zero.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Loads the model on demand through StudyMemberProxy and reports the outcome as a
    ''' ServerReplyContext. Callers await it before reading value properties.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' Any model already set is kept and the call returns at once whatever ID is passed, so
        ' loading a different record needs the model cleared first.
        If Me.LKStudyMemberModel IsNot Nothing Then
            Return New ServerReplyContext()
        End If

        Dim StudyMemberProxy As New StudyMemberProxy()
        Dim mdlLookupCtx As ServerLKModelReplyContext(Of LKStudyMemberModel) = Await StudyMemberProxy.StudyMemberLookupItemAsync(ID)
        ' On failure the proxy's reply is converted and returned, and LKStudyMemberModel stays
        ' Nothing, so the value properties keep returning sample values.
        If mdlLookupCtx.Success = False Then Return mdlLookupCtx.ToServerReplyContext()

        ' Assigning through the property stores the model in LKBaseModel and raises
        ' PropertyChanged for LKStudyMemberModel.
        Me.LKStudyMemberModel = mdlLookupCtx.Model

        ' A successful load returns the same kind of fresh reply as the already-loaded case.
        Return New ServerReplyContext()
    End Function

End Class
