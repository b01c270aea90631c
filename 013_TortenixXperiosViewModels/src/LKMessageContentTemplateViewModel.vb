' Wraps one LKMessageContentTemplateModel, held in the base class's LKBaseModel slot, and exposes
' each of its fields to a view with a localized label, a visibility flag and, for coded fields, a
' display string. Every value getter returns a placeholder when Bootstrapper.IsDesignMode is set
' or no model is loaded. The visibility getters read those same value getters, so the placeholders
' also decide what is shown at design time. Labels, formatted values and visibility first ask the
' base class's user hooks and fall back to built-in defaults only when a hook returns False.
' EnsureItemLoadedAsync loads the model from the server on demand, and a few view-only properties
' hold their own state and raise change notification.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKMessageContentTemplateViewModel
    Inherits LKBaseViewModel
    Implements ILKMessageContentTemplateViewModel

    ''' <summary>
    ''' Typed view of the base class's LKBaseModel; every field getter below reads through this
    ''' property, so assigning a model here is what switches the whole view model to new data.
    ''' </summary>
    Public Property LKMessageContentTemplateModel() As LKMessageContentTemplateModel Implements ILKMessageContentTemplateViewModel.LKMessageContentTemplateModel
        Set(ByVal value As LKMessageContentTemplateModel)
            ' The model is stored only in the base slot, so this class has no field of its own to
            ' keep in step with it.
            MyBase.LKBaseModel = value
            ' Only the LKMessageContentTemplateModel name is raised here; derived properties such
            ' as MessageContentTemplateDsc or the _Visible flags get no separate notification from
            ' this setter.
            RaisePropertyChanged("LKMessageContentTemplateModel")
        End Set
        Get
            Return MyBase.LKBaseModel
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode, or before a model is assigned, a fixed Guid parsed from a constant
            ' string is returned instead of reading the model, which avoids a null dereference.
            If Bootstrapper.IsDesignMode OrElse LKMessageContentTemplateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKMessageContentTemplateModel.ID
        End Get
    End Property

    'MessageContentTemplateID
    Public ReadOnly Property MessageContentTemplateID_Label() As String
        Get
            Dim sLabel As String = ""
            ' UserGetLabelDsc gets the first chance to supply the caption; if it returns False,
            ' the localized string for the key is used, and the literal text is the fallback
            ' passed to GetLanguageString. If it returns True, whatever the call left in sLabel is
            ' returned, even an empty string.
            If UserGetLabelDsc("MessageContentTemplateID", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("MessageContentTemplateID", "Message Content Template ID")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property MessageContentTemplateID_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility can force the field hidden or shown; Notspecified leaves the
            ' choice to the built-in rule, which for this ID field is to show it.
            Select Case UserCodeCheckVisibility("MessageContentTemplateID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only for an enum value that none of the three cases matches, so any other
            ' result from the hook hides the field.
            Return False
        End Get
    End Property

    'MessageContentTemplateDsc
    Public ReadOnly Property MessageContentTemplateDsc() As String Implements ILKMessageContentTemplateViewModel.MessageContentTemplateDsc
        Get
            ' The bracketed placeholder makes the field non-empty in the designer, so
            ' MessageContentTemplateDsc_Visible returns True there when the hook says
            ' Notspecified.
            If Bootstrapper.IsDesignMode OrElse LKMessageContentTemplateModel Is Nothing Then Return "(MessageContentTemplateDsc Value)"
            Return LKMessageContentTemplateModel.MessageContentTemplateDsc
        End Get
    End Property
    Public ReadOnly Property MessageContentTemplateDsc_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("MessageContentTemplateDsc", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("MessageContentTemplateDsc", "Message Content Template")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property MessageContentTemplateDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentTemplateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user override, a description is shown only when it holds text; an
                    ' empty string hides the row. In design mode the placeholder text keeps it
                    ' visible.
                    If MessageContentTemplateDsc = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    'MessageContentTemplateFullDsc
    Public ReadOnly Property MessageContentTemplateFullDsc() As String Implements ILKMessageContentTemplateViewModel.MessageContentTemplateFullDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKMessageContentTemplateModel Is Nothing Then Return "(MessageContentTemplateFullDsc Value)"
            Return LKMessageContentTemplateModel.MessageContentTemplateFullDsc
        End Get
    End Property
    Public ReadOnly Property MessageContentTemplateFullDsc_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("MessageContentTemplateFullDsc", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("MessageContentTemplateFullDsc", "Message Content Template Full")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property MessageContentTemplateFullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentTemplateFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MessageContentTemplateFullDsc = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    'Share
    Public ReadOnly Property Share() As Boolean Implements ILKMessageContentTemplateViewModel.Share
        Get
            ' Nothing converted to Boolean is False, so design mode and a missing model both
            ' report Share as False.
            If Bootstrapper.IsDesignMode OrElse LKMessageContentTemplateModel Is Nothing Then Return Nothing
            Return LKMessageContentTemplateModel.Share
        End Get
    End Property
    Public ReadOnly Property Share_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Share", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("Share", "Share")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property Share_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Share")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Share is shown under Notspecified whatever its value, unlike the text fields,
                ' which hide when empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    'OverrideType
    Public ReadOnly Property OverrideType() As Integer Implements ILKMessageContentTemplateViewModel.OverrideType
        Get
            ' Design mode and a missing model both give 0, which OverrideType_Formatted shows as
            ' "None" and which hides OverrideType under Notspecified.
            If Bootstrapper.IsDesignMode OrElse LKMessageContentTemplateModel Is Nothing Then Return 0
            Return LKMessageContentTemplateModel.OverrideType
        End Get
    End Property
    Public ReadOnly Property OverrideType_Formatted() As String
        Get
            Dim sFormattedValue As String = ""
            ' A user formatter can replace the display text entirely; only when
            ' UserGetFormattedValue returns False does the built-in mapping below run, and then
            ' its Return exits before sFormattedValue is used.
            If UserGetFormattedValue("OverrideType", sFormattedValue) = False Then
                ' Fixed code-to-text mapping; for example, OverrideType 2 gives "Override Service
                ' Type". The same codes choose IconColour further down.
                Select Case OverrideType
                    Case 0 : Return "None"
                    Case 1 : Return "Override System"
                    Case 2 : Return "Override Service Type"
                    ' Any code outside 0 to 2 gets an empty display string instead of an
                    ' exception.
                    Case Else : Return ""
                End Select
            End If
            Return sFormattedValue
        End Get
    End Property
    Public ReadOnly Property OverrideType_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OverrideType", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("OverrideType", "Override Type")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property OverrideType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OverrideType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the field hides when the code is 0, which the formatter
                    ' shows as "None", so a template with no override shows no override row by
                    ' default.
                    If OverrideType = 0 Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The three per-option flags are keyed by the field name plus an option suffix, so each choice
    ''' of OverrideType can be hidden on its own; all of them default to visible.
    ''' </summary>
    Public ReadOnly Property OverrideType_None_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OverrideType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property OverrideType_OverrideSystem_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OverrideType_OverrideSystem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property OverrideType_OverrideServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OverrideType_OverrideServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    'MessageContentCategory
    Public ReadOnly Property MessageContentCategory() As Integer Implements ILKMessageContentTemplateViewModel.MessageContentCategory
        Get
            ' Design mode and a missing model give 1, not 0, so the category is visible under
            ' Notspecified and formats to the enum entry for code 1.
            If Bootstrapper.IsDesignMode OrElse LKMessageContentTemplateModel Is Nothing Then Return 1
            Return LKMessageContentTemplateModel.MessageContentCategory
        End Get
    End Property
    Public ReadOnly Property MessageContentCategory_Formatted() As String
        Get
            Dim sFormattedValue As String = ""
            If UserGetFormattedValue("MessageContentCategory", sFormattedValue) = False Then
                ' Builds key/display pairs for every member of MessageContentCategoryEnum so that
                ' the stored integer can be matched against each enum key.
                Dim lstEnum As List(Of KeyValuePair(Of MessageContentTemplateModel.MessageContentCategoryEnum, String)) = CoreFunctions.GetEnumList(Of MessageContentTemplateModel.MessageContentCategoryEnum)()
                ' Keeps the pairs whose key, cast to Integer, equals the stored category; sorting
                ' by display text first means that if several pairs matched, the alphabetically
                ' first text would win. With no match, FirstOrDefault gives a default
                ' KeyValuePair, whose Value is Nothing.
                Return (From x In lstEnum Order By x.Value Where CInt(x.Key) = MessageContentCategory).FirstOrDefault.Value
            End If
            Return sFormattedValue
        End Get
    End Property
    Public ReadOnly Property MessageContentCategory_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("MessageContentCategory", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("MessageContentCategory", "Message Content Category")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property MessageContentCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Category 0 hides the field under Notspecified; any other code shows it, even
                    ' one that has no enum entry and so formats to Nothing.
                    If MessageContentCategory = 0 Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    'MessageContentType
    Public ReadOnly Property MessageContentType() As Integer Implements ILKMessageContentTemplateViewModel.MessageContentType
        Get
            If Bootstrapper.IsDesignMode OrElse LKMessageContentTemplateModel Is Nothing Then Return 1
            Return LKMessageContentTemplateModel.MessageContentType
        End Get
    End Property
    Public ReadOnly Property MessageContentType_Formatted() As String
        Get
            Dim sFormattedValue As String = ""
            If UserGetFormattedValue("MessageContentType", sFormattedValue) = False Then
                Dim lstEnum As List(Of KeyValuePair(Of MessageContentTemplateModel.MessageContentTypeEnum, String)) = CoreFunctions.GetEnumList(Of MessageContentTemplateModel.MessageContentTypeEnum)()
                Return (From x In lstEnum Order By x.Value Where CInt(x.Key) = MessageContentType).FirstOrDefault.Value
            End If
            Return sFormattedValue
        End Get
    End Property
    Public ReadOnly Property MessageContentType_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("MessageContentType", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("MessageContentType", "Message Content Type")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property MessageContentType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MessageContentType = 0 Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    'ServiceType
    Public ReadOnly Property ServiceType() As Guid? Implements ILKMessageContentTemplateViewModel.ServiceType
        Get
            ' The design-mode value is a non-null Guid, so ServiceType_Visible returns True in the
            ' designer, while a loaded model without a service type yields Nothing.
            If Bootstrapper.IsDesignMode OrElse LKMessageContentTemplateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKMessageContentTemplateModel IsNot Nothing Then
                If LKMessageContentTemplateModel.ServiceType.HasValue Then Return LKMessageContentTemplateModel.ServiceType
            End If
            ' The model's ServiceType had no value, so the view exposes Nothing and the field
            ' hides under Notspecified.
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ServiceType", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visibility depends only on whether a service type is set; a Guid that is
                    ' present shows the row whatever its value.
                    If ServiceType Is Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    'MessageContentTemplate
    Public ReadOnly Property MessageContentTemplate() As String Implements ILKMessageContentTemplateViewModel.MessageContentTemplate
        Get
            ' The template text, tags and values all follow the same placeholder pattern, so each
            ' of them is non-empty and visible in the designer.
            If Bootstrapper.IsDesignMode OrElse LKMessageContentTemplateModel Is Nothing Then Return "(MessageContentTemplate Value)"
            Return LKMessageContentTemplateModel.MessageContentTemplate
        End Get
    End Property
    Public ReadOnly Property MessageContentTemplate_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("MessageContentTemplate", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("MessageContentTemplate", "Message Content Template")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property MessageContentTemplate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("MessageContentTemplate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty template text hides the row under Notspecified. Comparing with "" in
                    ' Visual Basic also treats Nothing as empty, so a null string from the model
                    ' hides it as well.
                    If MessageContentTemplate = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    'SubstitutionTags
    Public ReadOnly Property SubstitutionTags() As String Implements ILKMessageContentTemplateViewModel.SubstitutionTags
        Get
            ' Placeholder for the designer; at run time the raw tag string comes from the model
            ' unchanged.
            If Bootstrapper.IsDesignMode OrElse LKMessageContentTemplateModel Is Nothing Then Return "(SubstitutionTags Value)"
            Return LKMessageContentTemplateModel.SubstitutionTags
        End Get
    End Property
    Public ReadOnly Property SubstitutionTags_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("SubstitutionTags", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("SubstitutionTags", "Substitution Tags")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property SubstitutionTags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubstitutionTags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If SubstitutionTags = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    'SubstitutionValues
    Public ReadOnly Property SubstitutionValues() As String Implements ILKMessageContentTemplateViewModel.SubstitutionValues
        Get
            If Bootstrapper.IsDesignMode OrElse LKMessageContentTemplateModel Is Nothing Then Return "(SubstitutionValues Value)"
            Return LKMessageContentTemplateModel.SubstitutionValues
        End Get
    End Property
    Public ReadOnly Property SubstitutionValues_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("SubstitutionValues", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("SubstitutionValues", "Substitution Values")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property SubstitutionValues_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubstitutionValues")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If SubstitutionValues = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    'Archive
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Overrides the base Archive; as with Share, Nothing here becomes False.
            If Bootstrapper.IsDesignMode OrElse LKMessageContentTemplateModel Is Nothing Then Return Nothing
            Return LKMessageContentTemplateModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Archive", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' The base class's GetDisplayName is tried first; only an empty result falls back to
            ' the template description, so in design mode the fallback is the bracketed
            ' placeholder.
            Dim sDisplayName As String = GetDisplayName()
            If sDisplayName = "" Then sDisplayName = MessageContentTemplateDsc
            Return sDisplayName
        End Get
    End Property

    Private m_EditMessageContentTemplate As String
    Public Property EditMessageContentTemplate As String
        Set(value As String)
            ' Notification is raised only when ChangePropertyValue returns True, so an assignment
            ' that it does not report as a change raises no PropertyChanged event.
            If MyBase.ChangePropertyValue(m_EditMessageContentTemplate, value) Then
                RaisePropertyChanged("EditMessageContentTemplate")
            End If
        End Set
        Get
            Return m_EditMessageContentTemplate
        End Get
    End Property

    ''' <summary>
    ''' Colour for the list icon, derived from OverrideType on every read and not cached, so it
    ''' follows the current model.
    ''' </summary>
    Public ReadOnly Property IconColour As TortenixCoreEnums.StandardColoursEnum
        Get
            ' Code 1 gives BackgroundContrast3 and code 2 gives BackgroundContrast1; 0 and every
            ' other code, including the design-mode 0, fall to BackgroundContrast2.
            If OverrideType = 1 Then
                Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast3
            ElseIf OverrideType = 2 Then
                Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast1
            Else
                Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast2
            End If
        End Get
    End Property

    ''' <summary>
    ''' Backing field for a linked MessageContentTemplateViewModel; this class only stores it and
    ''' raises a change, and nothing here reads it.
    ''' </summary>
    Private m_MessageContentTemplateViewModel As MessageContentTemplateViewModel
    Public Property MessageContentTemplateViewModel As MessageContentTemplateViewModel
        Set(value As MessageContentTemplateViewModel)
            If MyBase.ChangePropertyValue(m_MessageContentTemplateViewModel, value) Then
                RaisePropertyChanged("MessageContentTemplateViewModel")
            End If
        End Set
        Get
            Return m_MessageContentTemplateViewModel
        End Get
    End Property

    ''' <summary>
    ''' Backing field for the override flag; it is separate from OverrideType and is set from
    ''' outside, not from the model.
    ''' </summary>
    Private m_OverrideFound As Boolean
    Public Property OverrideFound As Boolean
        Set(value As Boolean)
            If MyBase.ChangePropertyValue(m_OverrideFound, value) Then
                RaisePropertyChanged("OverrideFound")
                ' OverrideMessage and OverrideMessageColour are computed from OverrideFound and
                ' have no setters of their own, so they must be raised here or bound views would
                ' keep the old text and colour.
                RaisePropertyChanged("OverrideMessage")
                RaisePropertyChanged("OverrideMessageColour")
            End If
        End Set
        Get
            Return m_OverrideFound
        End Get
    End Property

    Public ReadOnly Property OverrideMessage As String
        Get
            ' Text is chosen purely from OverrideFound; for example, setting OverrideFound to True
            ' changes the banner to the "overridden" wording.
            If OverrideFound Then Return "The standard Template Content has been overridden" Else Return "The standard Template Content is in use"
        End Get
    End Property

    Public ReadOnly Property OverrideMessageColour As TortenixCoreEnums.StandardColoursEnum
        Get
            If OverrideFound Then
                Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast6
            Else
                Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Lazy loader: fetches the lookup model for the given ID only when none is loaded yet. The ID
    ''' parameter hides the ID property inside this function.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' Once a model is present the call returns at once with a fresh ServerReplyContext and
        ' ignores ID, so asking for a different ID does not replace the loaded model.
        If LKMessageContentTemplateModel IsNot Nothing Then Return New ServerReplyContext()
        'Set the Server Reply Context
        Dim oServerReply As ServerLKModelReplyContext(Of LKMessageContentTemplateModel) = Await (New DataProxy.MessageContentTemplateProxy).MessageContentTemplateLookupItemAsync(ID)
        ' On failure the reply is converted and returned, and LKMessageContentTemplateModel is
        ' left as it was, so a later call will try the server again.
        If Not oServerReply.Success Then Return oServerReply.ToServerReplyContext
        ' Assigning through the property stores the model in the base slot and raises its change;
        ' if the reply held Nothing, the next call will fetch again.
        LKMessageContentTemplateModel = oServerReply.Model
        ' Success ends with the same kind of fresh context as the early return, so callers see no
        ' difference between loading now and having loaded before.
        Return New ServerReplyContext()
    End Function

End Class
