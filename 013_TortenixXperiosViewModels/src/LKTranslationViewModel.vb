' Wraps one translation entry from the lookup list for display, exposing the model's values
' together with a label and a visibility flag for each field. The model lives in the base class's
' LKBaseModel, and each value getter returns a fixed placeholder instead while in design mode or
' before a model is set. Labels come from UserGetLabelDsc when it reports a label and otherwise
' from XperiosLanguage, and visibility comes from UserCodeCheckVisibility. EnsureItemLoadedAsync
' fills the model on demand through the translation proxy, so callers can create the view model
' first and load its data later.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class LKTranslationViewModel
    Inherits LKBaseViewModel
    Implements ILKTranslationViewModel

#Region "Declarations"
#End Region
#Region "Properties"

    ''' <summary>
    ''' Reads and writes the base class's LKBaseModel, so this typed property and the base view
    ''' model share one model object. Setting it raises a change notification under this property's
    ''' name only.
    ''' </summary>
    Public Property LKTranslationModel As LKTranslationModel Implements ILKTranslationViewModel.LKTranslationModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(value As LKTranslationModel)
            Me.LKBaseModel = value
            Me.RaisePropertyChanged("LKTranslationModel")
        End Set
    End Property

    ''' <summary>
    ''' Design mode or a missing model returns a fixed parsed ID instead of reading the model, so
    ''' the getter never dereferences Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTranslationModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKTranslationModel.ID
        End Get
    End Property


    ''' <summary>
    ''' When UserGetLabelDsc returns True, gLbl keeps the text it received; otherwise the label
    ''' comes from the language lookup for the "Translation" key. The other _Label properties follow
    ''' the same pattern.
    ''' </summary>
    Public ReadOnly Property Translation_Label As String
        Get
            Dim gLbl As String = ""
            If UserGetLabelDsc("Translation", gLbl) = False Then
                gLbl = XperiosLanguage.GetLanguageString("Translation", "Translation")
            End If
            Return gLbl
        End Get
    End Property
    ''' <summary>
    ''' Hide gives False, while Show and Notspecified give True, so this field is shown unless it is
    ''' explicitly hidden; any other enum value gives False.
    ''' </summary>
    Public ReadOnly Property Translation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Translation")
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

    Public ReadOnly Property Source As String Implements ILKTranslationViewModel.Source
        Get
            ' Design mode returns sample text so a designer has something to render, and a missing
            ' model returns the same text instead of failing.
            If Bootstrapper.IsDesignMode OrElse Me.LKTranslationModel Is Nothing Then Return "(Source Value)"
            Return Me.LKTranslationModel.Source
        End Get
    End Property


    Public ReadOnly Property Source_Label As String
        Get
            Dim gLbl As String = ""
            If UserGetLabelDsc("Source", gLbl) = False Then
                gLbl = XperiosLanguage.GetLanguageString("Source", "Source")
            End If
            Return gLbl
        End Get
    End Property
    ''' <summary>
    ''' Unlike Translation_Visible, Notspecified here depends on the data: Source "" hides the field
    ''' and "abc" shows it. In design mode the sample text is not empty, so the field shows.
    ''' </summary>
    Public ReadOnly Property Source_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Source")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return IIf(Me.Source = "", False, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TranslationKey As String Implements ILKTranslationViewModel.TranslationKey
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTranslationModel Is Nothing Then Return "(TranslationKey Value)"
            Return Me.LKTranslationModel.TranslationKey
        End Get
    End Property


    Public ReadOnly Property TranslationKey_Label As String
        Get
            Dim gLbl As String = ""
            If UserGetLabelDsc("TranslationKey", gLbl) = False Then
                gLbl = XperiosLanguage.GetLanguageString("TranslationKey", "Translation Key")
            End If
            Return gLbl
        End Get
    End Property
    Public ReadOnly Property TranslationKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TranslationKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same data-driven rule as Source_Visible: Notspecified shows the key only
                    ' when TranslationKey is not an empty string.
                    Return IIf(Me.TranslationKey = "", False, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TranslationDsc As String Implements ILKTranslationViewModel.TranslationDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTranslationModel Is Nothing Then Return "(TranslationDsc Value)"
            Return Me.LKTranslationModel.TranslationDsc
        End Get
    End Property


    Public ReadOnly Property TranslationDsc_Label As String
        Get
            Dim gLbl As String = ""
            If UserGetLabelDsc("TranslationDsc", gLbl) = False Then
                ' The fallback text is "Translation", the same text as Translation_Label, although
                ' the key "TranslationDsc" is different.
                gLbl = XperiosLanguage.GetLanguageString("TranslationDsc", "Translation")
            End If
            Return gLbl
        End Get
    End Property
    Public ReadOnly Property TranslationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TranslationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the description only when TranslationDsc is not empty.
                    Return IIf(Me.TranslationDsc = "", False, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Design mode or a missing model counts as not archived, so collections that filter
            ' out archived entries keep such items.
            If Bootstrapper.IsDesignMode OrElse Me.LKTranslationModel Is Nothing Then Return False
            Return Me.LKTranslationModel.Archive
        End Get
    End Property


    Public ReadOnly Property Archive_Label As String
        Get
            Dim gLbl As String = ""
            If UserGetLabelDsc("Archive", gLbl) = False Then
                gLbl = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return gLbl
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Archive follows Translation_Visible rather than the data-driven rule:
                    ' Notspecified shows the flag whatever its value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName takes priority; an empty result falls back to Source, so an entry
            ' with no display name and Source "en" shows "en".
            Dim gDisp As String = Me.GetDisplayName
            If gDisp = "" Then
                gDisp = Me.Source
            End If
            Return gDisp
        End Get
    End Property


#End Region


    ''' <summary>
    ''' Loads only when no model is set yet, so the ID argument is ignored once a model exists.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If Me.LKTranslationModel Is Nothing Then
            Dim gResult = Await New Tortenix.Xperios.DataProxy.TranslationProxy().TranslationLookupItemAsync(ID)
            ' On a failed lookup the proxy result is converted into the reply and the model stays
            ' Nothing, so the value properties keep returning their placeholders.
            If Not gResult.Success Then Return gResult.ToServerReplyContext
            Me.LKTranslationModel = gResult.Model
        End If

        ' Both success and "already loaded" return a freshly constructed ServerReplyContext.
        Return New ServerReplyContext

    End Function

End Class
