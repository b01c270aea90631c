Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' This is the view model for one remission evidence record. Each field has a value, a _Label
''' and a _Visible property, and the value getters return sample data in design mode or when no
''' model is loaded.
''' </summary>
Public Class LKRemissionEvidenceViewModel
    Inherits LKBaseViewModel
    Implements ILKRemissionEvidenceViewModel

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The model is kept in the shared LKBaseModel slot of the base class. This property reads
    ''' and writes that slot under its typed name.
    ''' </summary>
    Public Property LKRemissionEvidenceModel As Models.LKRemissionEvidenceModel Implements ILKRemissionEvidenceViewModel.LKRemissionEvidenceModel
        Get
            Return Me.LKBaseModel
        End Get
        Set
            Me.LKBaseModel = Value
            RaisePropertyChanged(NameOf(LKRemissionEvidenceModel))
        End Set
    End Property


    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is checked first, so the designer always sees Guid.Empty even if a
            ' model has been assigned.
            If Bootstrapper.IsDesignMode OrElse LKRemissionEvidenceModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKRemissionEvidenceModel.ID
            End If
        End Get
    End Property

#Region " Custom Properties "

#Region " RemissionEvidence "
    ''' <summary>
    ''' The user code override is tried first. Only when it declines is the language service
    ''' asked, with the English text as the fallback.
    ''' </summary>
    Public ReadOnly Property RemissionEvidence_Label() As String
        Get
            ' If they provide the user variable then always defer to it, then backup with network retrieval of default language entries
            Dim dbl As String = ""
            ' UserGetLabelDsc fills dbl only when it returns True. Otherwise dbl is replaced
            ' below.
            Dim ulb = Me.UserGetLabelDsc("RemissionEvidence", dbl)
            If ulb Then
                Return dbl
            End If
            ' The key must match the property name, because user overrides and translations
            ' are looked up by the same string.
            dbl = XperiosLanguage.GetLanguageString("RemissionEvidence", "Remission Evidence")
            Return dbl
        End Get
    End Property

    ''' <summary>
    ''' User code can force Hide or Show. Without an instruction this field is always shown,
    ''' whatever its value.
    ''' </summary>
    Public ReadOnly Property RemissionEvidence_Visible() As Boolean
        Get
            ' If the User code provides a specific instruction then defer to it
            Dim sa = Me.UserCodeCheckVisibility("RemissionEvidence")
            Select Case sa
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' An empty Case does not fall through to Case Else in Visual Basic, so
                ' Notspecified leaves the Select and reaches the final Return True, and the
                ' field is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                ' Any CheckVisibilityEnum value other than Hide, Show or Notspecified hides
                ' the field.
                Case Else
                    Return False
            End Select
            ' Only Notspecified gets here, so a field the user code says nothing about is
            ' visible by default.
            Return True
        End Get
    End Property

#End Region

#Region " ActivityID "
    Public ReadOnly Property ActivityID() As Guid Implements ILKRemissionEvidenceViewModel.ActivityID
        Get
            ' They code has to worry about design mode
            If Bootstrapper.IsDesignMode OrElse LKRemissionEvidenceModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKRemissionEvidenceModel.ActivityID
            End If
        End Get
    End Property

#Region " Enhanced Methods " 

    Public ReadOnly Property ActivityID_Label() As String
        Get
            ' If they provide the user variable then always defer to it, then backup with network retrieval of default language entries
            Dim dbl As String = ""
            Dim ulb = Me.UserGetLabelDsc("ActivityID", dbl)
            If ulb Then
                Return dbl
            End If
            dbl = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
            Return dbl
        End Get
    End Property

    Public ReadOnly Property ActivityID_Visible() As Boolean
        Get
            ' If the User code provides a specific instruction then defer to it
            Dim sa = Me.UserCodeCheckVisibility("ActivityID")
            Select Case sa
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#End Region

#Region " RemissionEvidenceDsc "
    Public ReadOnly Property RemissionEvidenceDsc() As String Implements ILKRemissionEvidenceViewModel.RemissionEvidenceDsc
        Get
            ' They code has to worry about design mode
            If Bootstrapper.IsDesignMode OrElse LKRemissionEvidenceModel Is Nothing Then
                ' The placeholder text is never empty, so the Notspecified check below shows
                ' the field in design mode.
                Return "(RemissionEvidenceDsc Value)"
            Else
                Return LKRemissionEvidenceModel.RemissionEvidenceDsc
            End If
        End Get
    End Property

#Region " Enhanced Methods " 

    Public ReadOnly Property RemissionEvidenceDsc_Label() As String
        Get
            ' If they provide the user variable then always defer to it, then backup with network retrieval of default language entries
            Dim dbl As String = ""
            Dim ulb = Me.UserGetLabelDsc("RemissionEvidenceDsc", dbl)
            If ulb Then
                Return dbl
            End If
            ' This default text is the same as the RemissionEvidence label, so the two read
            ' alike unless a translation or override separates them.
            dbl = XperiosLanguage.GetLanguageString("RemissionEvidenceDsc", "Remission Evidence")
            Return dbl
        End Get
    End Property

    Public ReadOnly Property RemissionEvidenceDsc_Visible() As Boolean
        Get
            ' If the User code provides a specific instruction then defer to it
            Dim sa = Me.UserCodeCheckVisibility("RemissionEvidenceDsc")
            ' Unlike RemissionEvidence and ActivityID, Notspecified here depends on whether
            ' the description has a value.
            Select Case sa
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visual Basic treats a Nothing string as equal to "", so a null or empty
                    ' description hides the field. The design-mode placeholder is never empty,
                    ' so the field always shows in the designer.
                    If RemissionEvidenceDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#End Region

#Region " MediaType "
    Public ReadOnly Property MediaType() As String Implements ILKRemissionEvidenceViewModel.MediaType
        Get
            ' They code has to worry about design mode
            If Bootstrapper.IsDesignMode OrElse LKRemissionEvidenceModel Is Nothing Then
                Return "(MediaType Value)"
            Else
                Return LKRemissionEvidenceModel.MediaType
            End If
        End Get
    End Property

#Region " Enhanced Methods " 

    Public ReadOnly Property MediaType_Label() As String
        Get
            ' If they provide the user variable then always defer to it, then backup with network retrieval of default language entries
            Dim dbl As String = ""
            Dim ulb = Me.UserGetLabelDsc("MediaType", dbl)
            If ulb Then
                Return dbl
            End If
            dbl = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            Return dbl
        End Get
    End Property

    Public ReadOnly Property MediaType_Visible() As Boolean
        Get
            ' If the User code provides a specific instruction then defer to it
            Dim sa = Me.UserCodeCheckVisibility("MediaType")
            Select Case sa
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A null or empty media type hides the field unless the user code asks for
                    ' it.
                    If MediaType = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#End Region

#Region " FileExtension "
    Public ReadOnly Property FileExtension() As String Implements ILKRemissionEvidenceViewModel.FileExtension
        Get
            ' They code has to worry about design mode
            If Bootstrapper.IsDesignMode OrElse LKRemissionEvidenceModel Is Nothing Then
                Return "(FileExtension Value)"
            Else
                Return LKRemissionEvidenceModel.FileExtension
            End If
        End Get
    End Property

#Region " Enhanced Methods " 

    Public ReadOnly Property FileExtension_Label() As String
        Get
            ' If they provide the user variable then always defer to it, then backup with network retrieval of default language entries
            Dim dbl As String = ""
            Dim ulb = Me.UserGetLabelDsc("FileExtension", dbl)
            If ulb Then
                Return dbl
            End If
            dbl = XperiosLanguage.GetLanguageString("FileExtension", "File Extension")
            Return dbl
        End Get
    End Property

    Public ReadOnly Property FileExtension_Visible() As Boolean
        Get
            ' If the User code provides a specific instruction then defer to it
            Dim sa = Me.UserCodeCheckVisibility("FileExtension")
            Select Case sa
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A null or empty extension hides the field unless the user code asks for
                    ' it.
                    If FileExtension = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#End Region

#Region " LinkURL "
    Public ReadOnly Property LinkURL() As String Implements ILKRemissionEvidenceViewModel.LinkURL
        Get
            ' They code has to worry about design mode
            If Bootstrapper.IsDesignMode OrElse LKRemissionEvidenceModel Is Nothing Then
                Return "(LinkURL Value)"
            Else
                Return LKRemissionEvidenceModel.LinkURL
            End If
        End Get
    End Property

#Region " Enhanced Methods " 

    Public ReadOnly Property LinkURL_Label() As String
        Get
            ' If they provide the user variable then always defer to it, then backup with network retrieval of default language entries
            Dim dbl As String = ""
            Dim ulb = Me.UserGetLabelDsc("LinkURL", dbl)
            If ulb Then
                Return dbl
            End If
            dbl = XperiosLanguage.GetLanguageString("LinkURL", "Link URL")
            Return dbl
        End Get
    End Property

    Public ReadOnly Property LinkURL_Visible() As Boolean
        Get
            ' If the User code provides a specific instruction then defer to it
            Dim sa = Me.UserCodeCheckVisibility("LinkURL")
            Select Case sa
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A null or empty link hides the field unless the user code asks for it.
                    If LinkURL = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#End Region

#Region " DateEvidenceProvided "
    Public ReadOnly Property DateEvidenceProvided() As DateTime Implements ILKRemissionEvidenceViewModel.DateEvidenceProvided
        Get
            ' They code has to worry about design mode
            If Bootstrapper.IsDesignMode OrElse LKRemissionEvidenceModel Is Nothing Then
                ' CDate converts the sample string at run time. It only matters in design mode
                ' or before a model is loaded.
                Return CDate("01-Jan-2000")
            Else
                Return LKRemissionEvidenceModel.DateEvidenceProvided
            End If
        End Get
    End Property

#Region " Enhanced Methods " 
    Public ReadOnly Property DateEvidenceProvided_Formatted As String
        Get
            ' If they provide the user variable then always defer
            Dim dbl As String = ""
            ' If the user code supplies a formatted value, it wins and the default format
            ' below is skipped.
            Dim ulb = Me.UserGetFormattedValue("DateEvidenceProvided", dbl)
            If ulb Then
                Return dbl
            End If
            ' The date is formatted with the UI culture, not CurrentCulture, so the month
            ' abbreviation follows the display language. For example, the design-mode date
            ' gives "01-Jan-00" under an English UI culture.
            dbl = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateEvidenceProvided)
            Return dbl
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided_Label() As String
        Get
            ' If they provide the user variable then always defer to it, then backup with network retrieval of default language entries
            Dim dbl As String = ""
            Dim ulb = Me.UserGetLabelDsc("DateEvidenceProvided", dbl)
            If ulb Then
                Return dbl
            End If
            dbl = XperiosLanguage.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
            Return dbl
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided_Visible() As Boolean
        Get
            ' If the User code provides a specific instruction then defer to it
            Dim sa = Me.UserCodeCheckVisibility("DateEvidenceProvided")
            Select Case sa
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing for a DateTime is DateTime.MinValue, so an unset date hides the
                    ' field when the user code gives no instruction. The design-mode sample is
                    ' 01-Jan-2000, so the field stays visible in the designer.
                    If DateEvidenceProvided = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#End Region

#Region " ServiceTypeCategory "
    Public ReadOnly Property ServiceTypeCategory() As Byte Implements ILKRemissionEvidenceViewModel.ServiceTypeCategory
        Get
            ' They code has to worry about design mode
            If Bootstrapper.IsDesignMode OrElse LKRemissionEvidenceModel Is Nothing Then
                ' The sample value 1 is shown in the designer and when no model is loaded.
                Return 1
            Else
                Return LKRemissionEvidenceModel.ServiceTypeCategory
            End If
        End Get
    End Property

#Region " Enhanced Methods " 

    Public ReadOnly Property ServiceTypeCategory_Label() As String
        Get
            ' If they provide the user variable then always defer to it, then backup with network retrieval of default language entries
            Dim dbl As String = ""
            Dim ulb = Me.UserGetLabelDsc("ServiceTypeCategory", dbl)
            If ulb Then
                Return dbl
            End If
            dbl = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Return dbl
        End Get
    End Property

    ''' <summary>
    ''' Visibility ignores the value, so a category of 0 is still shown unless the user code
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory_Visible() As Boolean
        Get
            ' If the User code provides a specific instruction then defer to it
            Dim sa = Me.UserCodeCheckVisibility("ServiceTypeCategory")
            Select Case sa
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' As with RemissionEvidence, this empty case exits the Select and the field is
                ' shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#End Region

#Region " TuitionApplicant "
    Public ReadOnly Property TuitionApplicant() As Guid? Implements ILKRemissionEvidenceViewModel.TuitionApplicant
        Get
            ' They code has to worry about design mode
            If Bootstrapper.IsDesignMode OrElse LKRemissionEvidenceModel Is Nothing Then
                ' Design mode and a missing model both return Guid.Empty rather than Nothing,
                ' so bindings receive a value.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKRemissionEvidenceModel Is Nothing Then Return Nothing
                ' A model with no applicant falls through to Return Nothing below.
                If LKRemissionEvidenceModel.TuitionApplicant.HasValue Then Return LKRemissionEvidenceModel.TuitionApplicant
            End If
            Return Nothing
        End Get
    End Property

#Region " Enhanced Methods " 

    Public ReadOnly Property TuitionApplicant_Label() As String
        Get
            ' If they provide the user variable then always defer to it, then backup with network retrieval of default language entries
            Dim dbl As String = ""
            Dim ulb = Me.UserGetLabelDsc("TuitionApplicant", dbl)
            If ulb Then
                Return dbl
            End If
            dbl = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            Return dbl
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Visible() As Boolean
        Get
            ' If the User code provides a specific instruction then defer to it
            Dim sa = Me.UserCodeCheckVisibility("TuitionApplicant")
            Select Case sa
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no model loaded the getter returns Guid.Empty rather than Nothing,
                    ' so the field still counts as present here. Only a loaded model with no
                    ' applicant hides it.
                    If TuitionApplicant Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#End Region

#Region " GroupMemberID "
    Public ReadOnly Property GroupMemberID() As Guid? Implements ILKRemissionEvidenceViewModel.GroupMemberID
        Get
            ' They code has to worry about design mode
            If Bootstrapper.IsDesignMode OrElse LKRemissionEvidenceModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKRemissionEvidenceModel Is Nothing Then Return Nothing
                ' A model with no group member falls through to Return Nothing below.
                If LKRemissionEvidenceModel.GroupMemberID.HasValue Then Return LKRemissionEvidenceModel.GroupMemberID
            End If
            Return Nothing
        End Get
    End Property

#Region " Enhanced Methods " 

    Public ReadOnly Property GroupMemberID_Label() As String
        Get
            ' If they provide the user variable then always defer to it, then backup with network retrieval of default language entries
            Dim dbl As String = ""
            Dim ulb = Me.UserGetLabelDsc("GroupMemberID", dbl)
            If ulb Then
                Return dbl
            End If
            dbl = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            Return dbl
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Visible() As Boolean
        Get
            ' If the User code provides a specific instruction then defer to it
            Dim sa = Me.UserCodeCheckVisibility("GroupMemberID")
            Select Case sa
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The same rule as TuitionApplicant applies: Guid.Empty from design mode
                    ' or a missing model keeps the field visible.
                    If GroupMemberID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#End Region

#Region " HireID "
    Public ReadOnly Property HireID() As Guid? Implements ILKRemissionEvidenceViewModel.HireID
        Get
            ' They code has to worry about design mode
            If Bootstrapper.IsDesignMode OrElse LKRemissionEvidenceModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKRemissionEvidenceModel Is Nothing Then Return Nothing
                ' A model with no hire ID falls through to Return Nothing below.
                If LKRemissionEvidenceModel.HireID.HasValue Then Return LKRemissionEvidenceModel.HireID
            End If
            Return Nothing
        End Get
    End Property

#Region " Enhanced Methods " 

    Public ReadOnly Property HireID_Label() As String
        Get
            ' If they provide the user variable then always defer to it, then backup with network retrieval of default language entries
            Dim dbl As String = ""
            Dim ulb = Me.UserGetLabelDsc("HireID", dbl)
            If ulb Then
                Return dbl
            End If
            dbl = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            Return dbl
        End Get
    End Property

    Public ReadOnly Property HireID_Visible() As Boolean
        Get
            ' If the User code provides a specific instruction then defer to it
            Dim sa = Me.UserCodeCheckVisibility("HireID")
            Select Case sa
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The same rule as TuitionApplicant applies: Guid.Empty from design mode
                    ' or a missing model keeps the field visible.
                    If HireID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region
#End Region

#End Region

    ''' <summary>
    ''' The display name comes from GetDisplayName, not from any field on this record.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property
#Region " Custom Overides "

    ''' <summary>
    ''' This fetches the record only when no model is held yet. If a model is already present,
    ''' it is kept even when its ID differs from the one passed in.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If Me.LKRemissionEvidenceModel Is Nothing Then
            Dim px As New RemissionEvidenceProxy
            ' Inside this function, ID is the parameter and not the ID property, which shares
            ' its name.
            Dim fromProxy = Await px.RemissionEvidenceLookupItemAsync(ID)
            If Not fromProxy.Success Then
                ' On failure the model stays Nothing, so a later call will try the fetch
                ' again.
                Return fromProxy.ToServerReplyContext
            Else
                ' Assigning through the property raises PropertyChanged for
                ' LKRemissionEvidenceModel, so bindings on it refresh.
                Me.LKRemissionEvidenceModel = fromProxy.Model
            End If
        End If
        ' Both an already-loaded model and a successful fetch return a fresh
        ' ServerReplyContext. Only a failed fetch returns the proxy's reply.
        Return New ServerReplyContext
    End Function

#End Region

End Class
