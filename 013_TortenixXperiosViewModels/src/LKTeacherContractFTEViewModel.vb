' Exposes one teacher-contract FTE record to bound views through the model held in the base class,
' giving each field a value, a formatted text, a label and a visibility flag. Every value getter
' reads the model, but returns a fixed value in design mode or when no model is set, so bindings
' still resolve. Labels and formatting first try the user-level lookups in the base class and fall
' back to language strings or default formats. EnsureItemLoadedAsync fills the model on demand
' through the data proxy, and that raises change notification for the model property.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKTeacherContractFTEViewModel
    Inherits LKBaseViewModel
    Implements ILKTeacherContractFTEViewModel

    ''' <summary>
    ''' Typed view of the shared base model; assigning it stores the value in LKBaseModel and then
    ''' raises the change notice so bindings re-read every derived property.
    ''' </summary>
    Public Property LKTeacherContractFTEModel() As LKTeacherContractFTEModel Implements ILKTeacherContractFTEViewModel.LKTeacherContractFTEModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKTeacherContractFTEModel)
            LKBaseModel = value
            RaisePropertyChanged("LKTeacherContractFTEModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The design-mode check comes before the model check, so designers see a value without
            ' a model or bootstrapper data.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKTeacherContractFTEModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKTeacherContractFTEModel.ID
        End Get
    End Property
#Region "TeacherContractFTE"


    Public ReadOnly Property TeacherContractFTE_Label As String

        Get

            Dim strReturn As String = ""
            ' A user-defined label wins, and the language string keyed by the field name, with its
            ' English default, is used only when that lookup reports failure.
            If UserGetLabelDsc("TeacherContractFTE", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("TeacherContractFTE", "Teacher Contract FTE")
            End If
            Return strReturn

        End Get
    End Property

    Public ReadOnly Property TeacherContractFTE_Visible() As Boolean
        Get
            ' Hide maps to False, while Show and Notspecified map to True, and any other enum
            ' value is treated as hidden.
            Select Case UserCodeCheckVisibility("TeacherContractFTE")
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

#End Region
#Region "TeacherContract"


    Public ReadOnly Property TeacherContract() As Guid Implements ILKTeacherContractFTEViewModel.TeacherContract
        Get
            ' A missing model yields a fixed GUID here instead of an exception, so bound controls
            ' stay usable.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKTeacherContractFTEModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKTeacherContractFTEModel.TeacherContract
        End Get

    End Property

    Public ReadOnly Property TeacherContract_Label As String

        Get

            Dim strReturn As String = ""
            If UserGetLabelDsc("TeacherContract", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return strReturn

        End Get
    End Property

    Public ReadOnly Property TeacherContract_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherContract")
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

#End Region
#Region "FTEDate"


    Public ReadOnly Property FTEDate() As Date Implements ILKTeacherContractFTEViewModel.FTEDate
        Get
            ' The string literal is converted implicitly to a Date, so design mode and an unset
            ' model both show the same fixed date.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If LKTeacherContractFTEModel Is Nothing Then Return "01-Jan-2000"
            Return LKTeacherContractFTEModel.FTEDate
        End Get

    End Property
    Public ReadOnly Property FTEDate_Formatted() As String
        Get
            Dim strReturn As String = ""
            If UserGetFormattedValue("FTEDate", strReturn) = False Then
                ' Without a user format, the date is rendered with the UI culture as a two-digit
                ' day, an abbreviated month name and a two-digit year, separated by hyphens.
                strReturn = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FTEDate)
            End If
            Return strReturn

        End Get
    End Property
    Public ReadOnly Property FTEDate_Label As String

        Get

            Dim strReturn As String = ""
            If UserGetLabelDsc("FTEDate", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("FTEDate", "FTEDate")
            End If
            Return strReturn

        End Get
    End Property

    Public ReadOnly Property FTEDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FTEDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing a Date to Nothing tests for the default Date value, so an unset
                    ' date hides the field unless visibility is explicitly Show.
                    If FTEDate = Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "FTE"


    Public ReadOnly Property FTE() As Single Implements ILKTeacherContractFTEViewModel.FTE
        Get
            ' FTE falls back to 1, so with no model the field stays visible under the Notspecified
            ' rule.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKTeacherContractFTEModel Is Nothing Then Return 1
            Return LKTeacherContractFTEModel.FTE
        End Get

    End Property
    Public ReadOnly Property FTE_Formatted() As String
        Get
            Dim strReturn As String = ""
            If UserGetFormattedValue("FTE", strReturn) = False Then
                ' This uses the current culture rather than the UI culture used for the date, so
                ' 0.5 may render as "0.5" or "0,5".
                strReturn = String.Format("{0}", FTE)
            End If
            Return strReturn

        End Get
    End Property
    Public ReadOnly Property FTE_Label As String

        Get

            Dim strReturn As String = ""
            If UserGetLabelDsc("FTE", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("FTE", "FTE")
            End If
            Return strReturn

        End Get
    End Property

    Public ReadOnly Property FTE_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FTE")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For a Single, Nothing means zero, so an FTE of 0 is hidden when visibility
                    ' is not specified.
                    If FTE = Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            'Determine what the text property should be for your select option box
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Loads only when no model is set, so an already loaded item is returned as a default success
    ''' reply without a server call. The parameter shadows the ID property. On failure the proxy's
    ''' reply is converted and returned, and the model stays Nothing, so callers must check the
    ''' reply before reading values.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        If Me.LKTeacherContractFTEModel Is Nothing Then

            Dim dp As New TeacherContractFTEProxy
            Dim SRM As ServerLKModelReplyContext(Of LKTeacherContractFTEModel) = Await dp.TeacherContractFTELookupItemAsync(ID)

            If Not SRM.Success Then Return SRM.ToServerReplyContext

            ' Assigning through the property, not the base field, raises the change notice for the
            ' loaded model.
            Me.LKTeacherContractFTEModel = SRM.Model

        End If

        Return New ServerReplyContext()

    End Function

End Class
