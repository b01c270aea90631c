' Wraps one teacher-qualification lookup record for display, exposing its ID, TeacherID and
' QualificationDsc together with a label and a visibility flag for each field. GetItem fills
' LKTeacherQualificationModel from the data proxy, and every value getter reads from that model.
' Until a model is present, or while in design mode, the getters return fixed literals. Labels and
' visibility come from the inherited UserGetLabelDsc and UserCodeCheckVisibility checks, keyed by
' field name. The display name and abbreviation come from inherited helpers.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKTeacherQualificationViewModel
    Inherits LKBaseViewModel
    Implements ILKTeacherQualificationViewModel

#Region "ViewModel Properties"
    ''' <summary>
    ''' Backing record for all value getters; it stays Nothing until set directly or replaced
    ''' wholesale by a successful GetItem.
    ''' </summary>
    Public Property LKTeacherQualificationModel As LKTeacherQualificationModel Implements ILKTeacherQualificationViewModel.LKTeacherQualificationModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In the designer, or before a model is loaded, a fixed Guid is returned so the getter
            ' never reads through a missing model.
            If Bootstrapper.isDesignMode Or LKTeacherQualificationModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKTeacherQualificationModel.ID
        End Get
    End Property

    Public ReadOnly Property TeacherQualification_Label As String
        Get
            Dim Label As String = ""
            ' A user-defined label wins when UserGetLabelDsc reports one; otherwise the language
            ' lookup is asked with the key and an English fallback text.
            If Not UserGetLabelDsc("TeacherQualification", Label) Then
                Label = Language.GetLanguageString("TeacherQualification", "Teacher Qualification")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property TeacherQualification_Visible As Boolean
        Get
            ' Visible and VisibleIfValue both show this field, since no value is tested here;
            ' NotVisible or any other result hides it.
            Select Case UserCodeCheckVisibility("TeacherQualification")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TeacherID As Guid Implements ILKTeacherQualificationViewModel.TeacherID
        Get
            ' Same guard as ID: design mode or no model gives the fixed Guid rather than a model
            ' read.
            If Bootstrapper.isDesignMode Or LKTeacherQualificationModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKTeacherQualificationModel.TeacherID
        End Get
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("TeacherID", Label) Then
                Label = Language.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QualificationDsc As String Implements ILKTeacherQualificationViewModel.QualificationDsc
        Get
            If Bootstrapper.isDesignMode Or LKTeacherQualificationModel Is Nothing Then Return "(QualificationDsc Value)"
            Return LKTeacherQualificationModel.QualificationDsc
        End Get
    End Property

    Public ReadOnly Property QualificationDsc_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("QualificationDsc", Label) Then
                Label = Language.GetLanguageString("QualificationDsc", "Qualification")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property QualificationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QualificationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfValue
                    ' VisibleIfValue hides the field only when the description is empty or
                    ' Nothing, because VB compares Nothing equal to "". For example, a loaded
                    ' model with QualificationDsc "" gives False, while design mode yields the
                    ' literal text and so gives True.
                    If QualificationDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region


#Region "ViewModel Functions"
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Prefers an abbreviation from GetAbbrv; when that is empty, one is derived from
            ' DisplayName.
            Dim Abbrv = GetAbbrv()
            If Abbrv = "" Then Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
            Return Abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Dsc As String = GetDisplayName()
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' Looks the record up by ID through TeacherQualificationProxy. On failure the proxy reply is
    ''' converted and returned, and the current model is kept. On success the model is replaced and
    ''' a fresh ServerReplyContext is returned.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim TQProxy As New TeacherQualificationProxy
        Dim msgTQ = Await TQProxy.TeacherQualificationLookupItemAsync(ID, False)
        If Not msgTQ.Success Then Return msgTQ.ToServerReplyContext
        LKTeacherQualificationModel = msgTQ.Model
        Return New ServerReplyContext
    End Function
#End Region
End Class
