' Wraps one event-evidence model for display. For each of its values it exposes the value, a label
' and a visibility flag. Value properties read through LKEventEvidenceModel, which casts the
' inherited LKBaseModel. They return placeholders in design mode or while no model is set. Labels,
' formatting and visibility first ask user-level hooks inherited from LKBaseViewModel, then fall
' back to language strings or to the value itself. EnsureItemLoadedAsync fills the model once
' through the event-evidence proxy, and setting it raises the change notice bindings watch.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKEventEvidenceViewModel
    Inherits LKBaseViewModel
    Implements ILKEventEvidenceViewModel

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Typed view over the inherited LKBaseModel. The getter's CType passes Nothing through but
    ''' throws InvalidCastException if the base holds a model of another type.
    ''' </summary>
    Public Property LKEventEvidenceModel() As LKEventEvidenceModel Implements ILKEventEvidenceViewModel.LKEventEvidenceModel
        Get
            Return CType(LKBaseModel, LKEventEvidenceModel)
        End Get
        Set(value As LKEventEvidenceModel)
            LKBaseModel = value
            ' Only this property's name is announced, so bindings on derived values such as
            ' MediaType or the _Visible flags get no separate notice from this setter.
            RaisePropertyChanged("LKEventEvidenceModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode and a missing model both yield the same fixed Guid, so ID alone cannot
            ' tell them apart.
            If Bootstrapper.IsDesignMode = True OrElse LKEventEvidenceModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKEventEvidenceModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property EventEvidence_Label() As String
        Get
            Dim l_Label As String = ""

            ' A user-defined label wins when UserGetLabelDsc returns True. Otherwise the language
            ' lookup under the same key supplies the text, with the English wording passed as its
            ' fallback.
            If UserGetLabelDsc("EventEvidence", l_Label) = False Then
                l_Label = XperiosLanguage.GetLanguageString("EventEvidence", "Event Evidence")
            End If

            Return l_Label
        End Get
    End Property

    Public ReadOnly Property EventEvidence_Visible() As Boolean
        Get
            ' Hide and any unlisted enum value hide this label. Show and Notspecified both show
            ' it, so unlike the value fields it never depends on data.
            Select Case UserCodeCheckVisibility("EventEvidence")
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

    Public ReadOnly Property EventDelegate() As Guid Implements ILKEventEvidenceViewModel.EventDelegate
        Get
            ' Uses the same fallback as ID: a fixed Guid whenever in design mode or no model is
            ' set.
            If Bootstrapper.IsDesignMode = True OrElse LKEventEvidenceModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKEventEvidenceModel.EventDelegate
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Label() As String
        Get
            Dim l_Label As String = ""

            If UserGetLabelDsc("EventDelegate", l_Label) = False Then
                l_Label = XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
            End If

            Return l_Label
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Visible() As Boolean
        Get
            ' Same mapping as EventEvidence_Visible: only Hide or an unlisted value returns False.
            Select Case UserCodeCheckVisibility("EventDelegate")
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

    Public ReadOnly Property EventEvidenceDsc() As String Implements ILKEventEvidenceViewModel.EventEvidenceDsc
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKEventEvidenceModel Is Nothing Then
                ' The placeholder strings are non-empty, so under Notspecified the matching
                ' _Visible property shows the field both in the designer and at runtime before a
                ' model is set.
                Return "(EventEvidenceDsc Value)"
            Else
                Return LKEventEvidenceModel.EventEvidenceDsc
            End If
        End Get
    End Property

    Public ReadOnly Property EventEvidenceDsc_Label() As String
        Get
            Dim l_Label As String = ""

            If UserGetLabelDsc("EventEvidenceDsc", l_Label) = False Then
                ' The key differs from EventEvidence_Label but the fallback text is identical, so
                ' the two labels read the same unless a language string or user label separates
                ' them.
                l_Label = XperiosLanguage.GetLanguageString("EventEvidenceDsc", "Event Evidence")
            End If

            Return l_Label
        End Get
    End Property

    Public ReadOnly Property EventEvidenceDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventEvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit setting, visibility follows the data and an empty
                    ' description hides the field. VB's = "" is also True for Nothing, so a null
                    ' description hides it too.
                    If EventEvidenceDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MediaType() As String Implements ILKEventEvidenceViewModel.MediaType
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKEventEvidenceModel Is Nothing Then
                Return "(MediaType Value)"
            Else
                Return LKEventEvidenceModel.MediaType
            End If
        End Get
    End Property

    Public ReadOnly Property MediaType_Label() As String
        Get
            Dim l_Label As String = ""

            If UserGetLabelDsc("MediaType", l_Label) = False Then
                l_Label = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            End If

            Return l_Label
        End Get
    End Property

    Public ReadOnly Property MediaType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("MediaType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the description, an empty or Nothing media type hides the field when
                    ' no user rule applies.
                    If MediaType = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FileExtension() As String Implements ILKEventEvidenceViewModel.FileExtension
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKEventEvidenceModel Is Nothing Then
                Return "(FileExtension Value)"
            Else
                Return LKEventEvidenceModel.FileExtension
            End If
        End Get
    End Property

    Public ReadOnly Property FileExtension_Label() As String
        Get
            Dim l_Label As String = ""

            If UserGetLabelDsc("FileExtension", l_Label) = False Then
                l_Label = XperiosLanguage.GetLanguageString("FileExtension", "File Extension")
            End If

            Return l_Label
        End Get
    End Property

    Public ReadOnly Property FileExtension_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FileExtension")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing extension hides the field under Notspecified, and any
                    ' other text shows it.
                    If FileExtension = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LinkURL() As String Implements ILKEventEvidenceViewModel.LinkURL
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKEventEvidenceModel Is Nothing Then
                Return "(LinkURL Value)"
            Else
                Return LKEventEvidenceModel.LinkURL
            End If
        End Get
    End Property

    Public ReadOnly Property LinkURL_Label() As String
        Get
            Dim l_Label As String = ""

            If UserGetLabelDsc("LinkURL", l_Label) = False Then
                l_Label = XperiosLanguage.GetLanguageString("LinkURL", "Link URL")
            End If

            Return l_Label
        End Get
    End Property

    Public ReadOnly Property LinkURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing link hides the field under Notspecified, while the
                    ' non-empty placeholder keeps it visible before loading.
                    If LinkURL = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided() As Date Implements ILKEventEvidenceViewModel.DateEvidenceProvided
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKEventEvidenceModel Is Nothing Then
                ' Placeholder date for design mode and for a missing model. CDate parses this text
                ' using the current culture.
                Return CDate("01-Jan-2000")
            Else
                Return LKEventEvidenceModel.DateEvidenceProvided
            End If
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided_Formatted() As String
        Get
            Dim l_Result As String = ""

            ' UserGetFormattedValue may supply the whole display string. Otherwise the date is
            ' formatted with the UI culture: the placeholder date becomes "01-Jan-00" under an
            ' English culture, and other cultures use their own month abbreviations.
            If UserGetFormattedValue("DateEvidenceProvided", l_Result) = False Then
                l_Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateEvidenceProvided)
            End If

            Return l_Result
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided_Label() As String
        Get
            Dim l_Label As String = ""

            If UserGetLabelDsc("DateEvidenceProvided", l_Label) = False Then
                l_Label = XperiosLanguage.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
            End If

            Return l_Label
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateEvidenceProvided")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing a Date with Nothing tests against the default Date (year 1,
                    ' midnight), so only an unset date hides the field. The 01-Jan-2000
                    ' placeholder keeps it visible.
                    If DateEvidenceProvided = Nothing Then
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
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Loads the model by ID at most once per instance and reports the outcome as a
    ''' ServerReplyContext. A new default context is returned both when a model was already present
    ''' and after a successful lookup.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        'if the item has already been loaded then don't reload
        If LKEventEvidenceModel Is Nothing = False Then Return New ServerReplyContext

        ' Reached only when no model is set. The ID is never compared with a loaded model's ID, so
        ' once any model is set, later calls return early whatever ID they pass.
        Dim rsp = Await New DataProxy.EventEvidenceProxy().EventEvidenceLookupItemAsync(ID)

        ' On failure the proxy reply is converted and returned and the model stays Nothing, so a
        ' later call repeats the lookup.
        If rsp.Success = False Then Return rsp.ToServerReplyContext

        ' Assigning through the property stores the model in LKBaseModel and raises
        ' PropertyChanged. After this, the value properties stop returning placeholders outside
        ' design mode.
        LKEventEvidenceModel = rsp.Model

        Return New ServerReplyContext

    End Function

End Class
