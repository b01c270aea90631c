' Wraps one subject-language lookup record for data binding. It exposes the record's Subject,
' Language and SubjectDsc values, and pairs each with a _Label and a _Visible property. The record
' lives in the inherited LKBaseModel. Each value getter returns a constant when running in design
' mode or when no record is set. Labels come from the user label lookup first and then from
' XperiosLanguage with a default text. Visibility comes from UserCodeCheckVisibility.
' EnsureItemLoadedAsync fills the record through the data proxy only when it is still missing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKSubjectLanguageViewModel
    Inherits LKBaseViewModel
    Implements ILKSubjectLanguageViewModel

    ''' <summary>
    ''' Typed view of the inherited LKBaseModel, so this property and the base class share the same
    ''' record object. The setter raises change notification under this property's own name.
    ''' </summary>
    Public Property LKSubjectLanguageModel() As LKSubjectLanguageModel Implements ILKSubjectLanguageViewModel.LKSubjectLanguageModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKSubjectLanguageModel)
            LKBaseModel = value
            RaisePropertyChanged("LKSubjectLanguageModel")

        End Set
    End Property

#Region "Standard Properties"

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Returning a constant here keeps design-time and empty bindings from dereferencing a
            ' Nothing model.
            If Bootstrapper.IsDesignMode OrElse Me.LKSubjectLanguageModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKSubjectLanguageModel.ID
        End Get
    End Property
    Public ReadOnly Property SubjectLanguage_Label As String
        Get
            Dim strLabel As String = ""
            ' UserGetLabelDsc returns True when it supplies a label through the ByRef strLabel.
            ' Otherwise the localized string for the key is used, falling back to the given
            ' default text.
            If Not UserGetLabelDsc("SubjectLanguage", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("SubjectLanguage", "Subject Language")
            End If

            Return strLabel
        End Get
    End Property
    Public ReadOnly Property SubjectLanguage_Visible As Boolean
        Get

            ' Hide gives False, Show gives True, and Notspecified shows the field by default. Any
            ' other enum value hides it.
            Select Case Me.UserCodeCheckVisibility("SubjectLanguage")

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
    Public ReadOnly Property Subject As Guid Implements ILKSubjectLanguageViewModel.Subject


        Get

            ' Same design-mode and missing-model guard as ID.
            If Bootstrapper.IsDesignMode OrElse Me.LKSubjectLanguageModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Me.LKSubjectLanguageModel.Subject

        End Get

    End Property
    Public ReadOnly Property Subject_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Subject", strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("Subject", "Subject")

            End If

            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Subject_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Subject")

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
    Public ReadOnly Property Language As Guid Implements ILKSubjectLanguageViewModel.Language


        Get

            ' Same design-mode and missing-model guard as ID.
            If Bootstrapper.IsDesignMode OrElse Me.LKSubjectLanguageModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Me.LKSubjectLanguageModel.Language

        End Get

    End Property
    Public ReadOnly Property Language_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Language", strLabel) Then

                strLabel = XperiosLanguage.GetLanguageString("Language", "Language")

            End If

            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Language_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Language")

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
    Public ReadOnly Property SubjectDsc As String Implements ILKSubjectLanguageViewModel.SubjectDsc


        Get

            ' Design-time sample text, so the designer shows a visible value.
            If Bootstrapper.IsDesignMode OrElse Me.LKSubjectLanguageModel Is Nothing Then Return "(SubjectDsc Value)"

            Return Me.LKSubjectLanguageModel.SubjectDsc

        End Get

    End Property
    Public ReadOnly Property SubjectDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("SubjectDsc", strLabel) Then

                ' The default label text is "Subject", the same as the Subject field's default.
                strLabel = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")

            End If

            Return strLabel
        End Get
    End Property
    Public ReadOnly Property SubjectDsc_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("SubjectDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other fields, Notspecified hides SubjectDsc when it is empty. VB
                    ' string equality treats Nothing as equal to "", so a model with SubjectDsc
                    ' Nothing or "" is hidden unless user code returns Show.
                    If Me.SubjectDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The display name is computed entirely by the base class's GetDisplayName.
            Return Me.GetDisplayName()
        End Get
    End Property




    ''' <summary>
    ''' Loads only when no record is set yet. If a record is already present, the ID argument is
    ''' ignored, even if it differs from the loaded record's ID. The parameter named ID shadows the
    ''' ID property inside this method.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        Dim response As ServerLKModelReplyContext(Of LKSubjectLanguageModel)

        If Me.LKSubjectLanguageModel IsNot Nothing Then

            'Data has already been loaded!
        Else
            response = Await New DataProxy.SubjectLanguageProxy().SubjectLanguageLookupItemAsync(ID)

            ' On a failed lookup, the proxy's reply is converted and returned, and the model stays
            ' Nothing, so a later call will try again.
            If Not response.Success Then

                Return response.ToServerReplyContext

            End If


            Me.LKSubjectLanguageModel = response.Model
        End If


        ' This fresh reply is returned both when the record was already present and after a
        ' successful load.
        Return New ServerReplyContext

    End Function

#End Region

End Class
