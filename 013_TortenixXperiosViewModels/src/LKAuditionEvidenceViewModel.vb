' Wraps one audition evidence record for display, exposing each of its fields together with a
' caption and a visibility flag. The value getters read the record held in the base class and
' return fixed placeholder values in design mode or before a record is loaded. Caption getters
' prefer a user-defined label and fall back to a language string with an English default.
' Visibility getters turn the per-field setting into a Boolean. EnsureItemLoadedAsync is the path
' that fills the record from the data proxy, and every getter depends on it or on the setter
' having run first.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core

''' <summary>
''' The record lives in the base class's LKBaseModel. This class only adds typed access to that
''' record and UI helpers around it.
''' </summary>
Public Class LKAuditionEvidenceViewModel
Inherits LKBaseViewModel
Implements ILKAuditionEvidenceViewModel

    ''' <summary>
    ''' Typed view over the shared LKBaseModel slot. Reading it returns whatever the base holds, and
    ''' assigning replaces the whole record.
    ''' </summary>
    Public Property LKAuditionEvidenceModel As Models.LKAuditionEvidenceModel Implements ILKAuditionEvidenceViewModel.LKAuditionEvidenceModel
        Get
            Return LKBaseModel
        End Get
        Set(value As Models.LKAuditionEvidenceModel)
            LKBaseModel = value
            ' Only this property's change is announced. Bindings to the derived getters such as
            ' MediaType or LinkURL_Visible get no notice of their own when the record is swapped.
            RaisePropertyChanged(NameOf(LKAuditionEvidenceModel))
        End Set
    End Property

#Region " Properties "

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode, or before a record is assigned, a fixed placeholder Guid is returned
            ' so that bindings never dereference a missing model.
            If Bootstrapper.IsDesignMode OrElse Me.LKAuditionEvidenceModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKAuditionEvidenceModel.ID
        End Get
    End Property
    Public ReadOnly Property AuditionEvidence_Label As String
        Get
            Dim res As String = ""
            ' The key is the literal "AuditionEvidence", because no member of that name exists to
            ' use with NameOf. The caption then applies to the record as a whole rather than to
            ' one field.
            If UserGetLabelDsc("AuditionEvidence", res) = False Then
                Return XperiosLanguage.GetLanguageString("AuditionEvidence", "Audition Evidence")
            Else
                Return res
            End If
        End Get
    End Property
    Public ReadOnly Property AuditionEvidence_Visible As Boolean
        Get
            ' The visibility lookup uses the same key as the whole-record caption above.
            Select Case UserCodeCheckVisibility("AuditionEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no explicit setting, the whole-record section and the applicant field stay
                ' visible. Most of the text and date fields below instead hide themselves when
                ' their value is empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant As Guid Implements ILKAuditionEvidenceViewModel.AuditionApplicant
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKAuditionEvidenceModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKAuditionEvidenceModel.AuditionApplicant
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Label As String
        Get
            Dim res As String = ""
            ' Every field caption follows one order. A user-defined label wins, and the language
            ' table entry with its English default is used only when that lookup returns False.
            If UserGetLabelDsc(NameOf(AuditionApplicant), res) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(AuditionApplicant), "Audition Applicant")
            Else
                Return res
            End If
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant))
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
    Public ReadOnly Property AuditionEvidenceDsc As String Implements ILKAuditionEvidenceViewModel.AuditionEvidenceDsc
        Get
            ' The placeholder text contains the field name so that the bound position is
            ' recognisable at design time.
            If Bootstrapper.IsDesignMode OrElse Me.LKAuditionEvidenceModel Is Nothing Then Return "(AuditionEvidenceDsc Value)"
            Return LKAuditionEvidenceModel.AuditionEvidenceDsc
        End Get
    End Property
    Public ReadOnly Property AuditionEvidenceDsc_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(AuditionEvidenceDsc), res) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(AuditionEvidenceDsc), "Audition Evidence")
            Else
                Return res
            End If
        End Get
    End Property
    Public ReadOnly Property AuditionEvidenceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionEvidenceDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under VB string comparison a Nothing value also equals "". For example,
                    ' MediaType = Nothing with no explicit setting gives False, while "video"
                    ' gives True.
                    If AuditionEvidenceDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property MediaType As String Implements ILKAuditionEvidenceViewModel.MediaType
        Get
            ' The placeholder keeps MediaType non-empty at design time, so MediaType_Visible shows
            ' the field in the designer.
            If Bootstrapper.IsDesignMode OrElse Me.LKAuditionEvidenceModel Is Nothing Then Return "(MediaType Value)"
            Return LKAuditionEvidenceModel.MediaType
        End Get
    End Property
    Public ReadOnly Property MediaType_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(MediaType), res) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(MediaType), "Media Type")
            Else
                Return res
            End If
        End Get
    End Property
    Public ReadOnly Property MediaType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(MediaType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MediaType = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FileExtension As String Implements ILKAuditionEvidenceViewModel.FileExtension
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKAuditionEvidenceModel Is Nothing Then Return "(FileExtension Value)"
            Return LKAuditionEvidenceModel.FileExtension
        End Get
    End Property
    Public ReadOnly Property FileExtension_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(FileExtension), res) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(FileExtension), "File Extension")
            Else
                Return res
            End If
        End Get
    End Property
    Public ReadOnly Property FileExtension_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FileExtension))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If FileExtension = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LinkURL As String Implements ILKAuditionEvidenceViewModel.LinkURL
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKAuditionEvidenceModel Is Nothing Then Return "(LinkURL Value)"
            Return LKAuditionEvidenceModel.LinkURL
        End Get
    End Property
    Public ReadOnly Property LinkURL_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(LinkURL), res) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(LinkURL), "Link URL")
            Else
                Return res
            End If
        End Get
    End Property
    Public ReadOnly Property LinkURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LinkURL))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Because LinkURL returns "(LinkURL Value)" when no record is loaded, this
                    ' check alone does not hide the field in that state.
                    If LinkURL = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DateEvidenceProvided As DateTime Implements ILKAuditionEvidenceViewModel.DateEvidenceProvided
        Get
            ' Placeholder date for design mode or a missing record. CDate parses it with the
            ' current culture's rules.
            If Bootstrapper.IsDesignMode OrElse Me.LKAuditionEvidenceModel Is Nothing Then Return CDate("01-Jan-2000")
            Return LKAuditionEvidenceModel.DateEvidenceProvided
        End Get
    End Property
    Public ReadOnly Property DateEvidenceProvided_Formatted As String
        Get
            Dim res As String = ""
            If UserGetFormattedValue(NameOf(DateEvidenceProvided), res) = False Then
                ' Used only when no user format applies. The value is shown with the UI culture's
                ' month name, for example 5 March 2024 as "05-Mar-24" in an English culture.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateEvidenceProvided)
            Else
                Return res
            End If
        End Get
    End Property
    Public ReadOnly Property DateEvidenceProvided_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(DateEvidenceProvided), res) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(DateEvidenceProvided), "Date Evidence Provided")
            Else
                Return res
            End If
        End Get
    End Property
    Public ReadOnly Property DateEvidenceProvided_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DateEvidenceProvided))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For a DateTime, Nothing means the type's default value, DateTime.MinValue. A
                    ' record whose date was never set is hidden, while the design-time placeholder
                    ' of 2000 is not hidden.
                    If DateEvidenceProvided = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The text comes from GetDisplayName, which is not defined in this class.
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Loads the record on first use and leaves an existing one untouched. When a model is already
    ''' set, ID is ignored even if it names a different record.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If Me.LKAuditionEvidenceModel Is Nothing Then
            ' A new proxy is created on each call, and the lookup is awaited, so callers must
            ' await this method before reading any field.
            Dim res = Await New Tortenix.Xperios.DataProxy.AuditionEvidenceProxy().AuditionEvidenceLookupItemAsync(ID)
            If res.Success = False Then
                ' On failure the proxy's reply is passed back to the caller, and
                ' LKAuditionEvidenceModel remains Nothing, so the getters keep returning
                ' placeholders.
                Return res.ToServerReplyContext()
            End If
            ' Assigning through the property, not straight to LKBaseModel, raises the change
            ' notification for bound views.
            Me.LKAuditionEvidenceModel = res.Model
        End If
        ' A fresh ServerReplyContext is returned both after a successful load and when the record
        ' was already present. Callers therefore cannot tell these two cases apart.
        Return New ServerReplyContext
    End Function

#End Region

End Class
