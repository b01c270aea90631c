' Wraps one teacher contract agreement model for binding: each field gets a value, a translated
' label and a visibility flag, and AgreementDate also gets a formatted string. Values are read
' through LKTeacherContractAgreementModel, which casts the base model. In design mode or before a
' model is set, value getters return fixed values instead of reading the model. Labels and
' visibility first ask the user-code hooks from the base class (UserGetLabelDsc,
' UserCodeCheckVisibility, UserGetFormattedValue) and use built-in defaults when those give
' nothing. EnsureItemLoadedAsync fills the model from the server once.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Holds no fields of its own; all state lives in LKBaseModel, so every property below depends on
''' that one base value.
''' </summary>
Public Class LKTeacherContractAgreementViewModel
    Inherits LKBaseViewModel
    Implements ILKTeacherContractAgreementViewModel

    '***** Properties *****
    '**********************
    Public Property LKTeacherContractAgreementModel As LKTeacherContractAgreementModel Implements ILKTeacherContractAgreementViewModel.LKTeacherContractAgreementModel
        Get
            ' CType throws InvalidCastException if LKBaseModel holds a model of another type, so
            ' only this model type may be assigned to the base.
            Return CType(Me.LKBaseModel, LKTeacherContractAgreementModel)
        End Get
        Set(Value As LKTeacherContractAgreementModel)
            ' Assigning through this setter, as EnsureItemLoadedAsync does, raises PropertyChanged
            ' for the model property only; the dependent field properties raise no notification of
            ' their own here.
            Me.LKBaseModel = Value
            RaisePropertyChanged("LKTeacherContractAgreementModel")
        End Set
    End Property

    '***** Readonly Properties
    '**************************
    Public Overrides Overloads ReadOnly Property ID As Guid
        Get
            ' Checks design mode first so a designer never reaches the model; the fixed parsed
            ' Guid is returned whenever the model is missing.
            If Bootstrapper.IsDesignMode OrElse LKTeacherContractAgreementModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKTeacherContractAgreementModel.ID
        End Get
    End Property

    Public ReadOnly Property TeacherContractAgreement_Label() As String
        Get
            'Returns the label as translated in the translate files
            Dim lcLabel As String = ""
            ' A label from UserGetLabelDsc wins; otherwise the language file is asked for the key,
            ' with the English text as its default.
            If Not Me.UserGetLabelDsc("TeacherContractAgreement", lcLabel) Then lcLabel = XperiosLanguage.GetLanguageString("TeacherContractAgreement", "Teacher Contract Agreement")
            Return lcLabel
        End Get
    End Property

    Public ReadOnly Property TeacherContractAgreement_Visible() As Boolean
        Get
            'Returns the visibility of the field    
            Dim lcState = Me.UserCodeCheckVisibility("TeacherContractAgreement")
            ' Hide and any state not listed give False; Show and Notspecified give True, so a
            ' field is shown unless user code hides it.
            Select Case lcState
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


    Public ReadOnly Property TeacherContract() As Guid Implements ILKTeacherContractAgreementViewModel.TeacherContract
        Get
            If Bootstrapper.IsDesignMode OrElse LKTeacherContractAgreementModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKTeacherContractAgreementModel.TeacherContract
        End Get
    End Property

    Public ReadOnly Property TeacherContract_Label() As String
        Get
            'Returns the label as translated in the translate files
            Dim lcLabel As String = ""
            If Not Me.UserGetLabelDsc("TeacherContract", lcLabel) Then lcLabel = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            Return lcLabel
        End Get
    End Property

    Public ReadOnly Property TeacherContract_Visible() As Boolean
        Get
            'Returns the visibility of the field    
            Dim lcState = Me.UserCodeCheckVisibility("TeacherContract")
            Select Case lcState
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


    Public ReadOnly Property AcademicYear() As Guid Implements ILKTeacherContractAgreementViewModel.AcademicYear
        Get
            If Bootstrapper.IsDesignMode OrElse LKTeacherContractAgreementModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKTeacherContractAgreementModel.AcademicYear
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Label() As String
        Get
            'Returns the label as translated in the translate files
            Dim lcLabel As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear", lcLabel) Then lcLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Return lcLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            'Returns the visibility of the field    
            Dim lcState = Me.UserCodeCheckVisibility("AcademicYear")
            Select Case lcState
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


    Public ReadOnly Property AcademicYearTerm() As Guid? Implements ILKTeacherContractAgreementViewModel.AcademicYearTerm
        Get
            ' This branch returns a Guid rather than Nothing, so in design mode or with no model
            ' AcademicYearTerm_Visible still shows the field; it hides under Notspecified only
            ' when a loaded model has no term.
            If Bootstrapper.IsDesignMode OrElse LKTeacherContractAgreementModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The model check repeats the one above and always passes here; the real test is
            ' whether the nullable term is set, else Nothing.
            If Me.LKTeacherContractAgreementModel IsNot Nothing AndAlso Me.LKTeacherContractAgreementModel.AcademicYearTerm IsNot Nothing Then
                Return Me.LKTeacherContractAgreementModel.AcademicYearTerm
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_Label() As String
        Get
            'Returns the label as translated in the translate files
            Dim lcLabel As String = ""
            If Not Me.UserGetLabelDsc("AcademicYearTerm", lcLabel) Then lcLabel = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            Return lcLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_Visible() As Boolean
        Get
            'Returns the visibility of the field    
            Dim lcState = Me.UserCodeCheckVisibility("AcademicYearTerm")
            Select Case lcState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the plain Guid fields, an unset term hides the field when user code
                    ' leaves visibility unspecified.
                    If Me.AcademicYearTerm Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property AgreementDate() As Date Implements ILKTeacherContractAgreementViewModel.AgreementDate
        Get
            ' The string literal becomes a Date through VB's implicit conversion; that value is
            ' not Date.MinValue, so AgreementDate_Visible shows the field in design mode.
            If Bootstrapper.IsDesignMode OrElse LKTeacherContractAgreementModel Is Nothing Then Return "01-Jan-2000"
            Return Me.LKTeacherContractAgreementModel.AgreementDate
        End Get
    End Property
    Public ReadOnly Property AgreementDate_Formatted() As String
        Get
            'Returns the version of the field formatted for the UI (uses Globalisation Culture Info)
            Dim lcVal As String = ""
            ' A user-supplied formatted value wins; otherwise the pattern gives a two-digit day,
            ' the month's abbreviated name in the current UI culture, and a two-digit year.
            If Not Me.UserGetFormattedValue("AgreementDate", lcVal) Then lcVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AgreementDate)
            Return lcVal
        End Get
    End Property
    Public ReadOnly Property AgreementDate_Label() As String
        Get
            'Returns the label as translated in the translate files
            Dim lcLabel As String = ""
            If Not Me.UserGetLabelDsc("AgreementDate", lcLabel) Then lcLabel = XperiosLanguage.GetLanguageString("AgreementDate", "Agreement Date")
            Return lcLabel
        End Get
    End Property
    Public ReadOnly Property AgreementDate_Visible() As Boolean
        Get
            'Returns the visibility of the field 
            Dim lcState = Me.UserCodeCheckVisibility("AgreementDate")
            Select Case lcState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Date.MinValue counts as no date, so an unset agreement date hides the field
                    ' unless user code forces Show.
                    If Me.AgreementDate = Date.MinValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    '***** Methods *****
    '*******************
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' If a model is already present, the ID is ignored and an empty reply is returned without
        ' a server call, so asking for a different ID will not reload.
        If Me.LKTeacherContractAgreementModel IsNot Nothing Then Return New ServerReplyContext()

        'Load List
        Dim lcSvrReply = Await New TeacherContractAgreementProxy().TeacherContractAgreementLookupItemAsync(ID)
        ' On failure the existing (Nothing) model stays in place and the server's reply is passed
        ' back as a context for the caller to inspect.
        If lcSvrReply.Success = False Then Return lcSvrReply.ToServerReplyContext()
        Me.LKTeacherContractAgreementModel = lcSvrReply.Model

        Return New ServerReplyContext()
    End Function


    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The display name comes entirely from the base class logic.
            Return MyBase.GetDisplayName()
        End Get
    End Property

End Class
