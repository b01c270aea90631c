' A read-only view model exposes one event-delegate-extra record kept in the base class's model
' slot. Each field gets up to three bindable properties: a value, a label and a visibility flag.
' Labels try a user override first and fall back to a language string. Visibility tries a user
' rule first and falls back to a default; Cost also has a formatted text. Setting the model
' property raises change notifications so bindings re-read. EnsureItemLoadedAsync fetches the
' record only while no model is set and assigns it through that same setter.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKEventDelegateExtraViewModel
    Inherits LKBaseViewModel
    Implements ILKEventDelegateExtraViewModel

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The model is stored in the base class's LKBaseModel slot rather than a field of its own, so
    ''' base code that reads that slot sees the same object this property returns.
    ''' </summary>
    Public Property LKEventDelegateExtraModel As LKEventDelegateExtraModel Implements ILKEventDelegateExtraViewModel.LKEventDelegateExtraModel
        Get
            Return MyBase.LKBaseModel
        End Get
        Set(value As LKEventDelegateExtraModel)
            ' The model is stored before any notification is raised, so a handler that re-reads
            ' ID, Cost or Notes during the event already gets the new model.
            MyBase.LKBaseModel = value
            ' This property name is raised, and so are Cost, Notes and the other derived
            ' properties that read the model.
            RaisePropertyChanged("LKEventDelegateExtraModel")
            RaisePropertyChanged("ID")
            RaisePropertyChanged("EventExtra")
            RaisePropertyChanged("EventDelegate")
            RaisePropertyChanged("Cost")
            RaisePropertyChanged("Cost_Formatted")
            RaisePropertyChanged("Cost_Visible")
            RaisePropertyChanged("VATCode")
            RaisePropertyChanged("Notes")
            RaisePropertyChanged("Notes_Visible")
            RaisePropertyChanged("DisplayName")
        End Set
    End Property
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In the designer, or before a model is assigned, a fixed Guid placeholder is returned
            ' instead of dereferencing Nothing; EventExtra, EventDelegate and VATCode follow the
            ' same rule.
            If Bootstrapper.IsDesignMode OrElse LKEventDelegateExtraModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKEventDelegateExtraModel.ID
        End Get
    End Property
    Public ReadOnly Property EventDelegateExtra_Label() As String
        Get
            Dim result As String = ""
            ' If UserGetLabelDsc returns True, whatever it left in result is used as the label;
            ' otherwise the language string keyed by the field name is looked up, with the English
            ' text passed as the second argument.
            If Me.UserGetLabelDsc("EventDelegateExtra", result) = False Then result = XperiosLanguage.GetLanguageString("EventDelegateExtra", "Event Delegate Extra")
            Return result
        End Get
    End Property
    Public ReadOnly Property EventDelegateExtra_Visible() As Boolean
        Get
            ' Hide maps to False and Show maps to True; Notspecified uses the default, which here
            ' is always visible. Any other enum value falls through to the final Return False.
            Select Case Me.UserCodeCheckVisibility("EventDelegateExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default visibility logic
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EventExtra As Guid Implements ILKEventDelegateExtraViewModel.EventExtra
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventDelegateExtraModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKEventDelegateExtraModel.EventExtra
        End Get
    End Property
    Public ReadOnly Property EventExtra_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("EventExtra", result) = False Then result = XperiosLanguage.GetLanguageString("EventExtra", "Event Extra")
            Return result
        End Get
    End Property
    Public ReadOnly Property EventExtra_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default visibility logic
                    Return True
            End Select
            ' Same three-way mapping as EventDelegateExtra_Visible, so any value outside the three
            ' cases ends here as hidden.
            Return False
        End Get
    End Property
    Public ReadOnly Property EventDelegate As Guid Implements ILKEventDelegateExtraViewModel.EventDelegate
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventDelegateExtraModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKEventDelegateExtraModel.EventDelegate
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("EventDelegate", result) = False Then result = XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
            Return result
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default visibility logic
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Cost has a value, formatted text, label and visibility, and Cost_Visible and Cost_Formatted
    ''' both read this property.
    ''' </summary>
    Public ReadOnly Property Cost As Decimal Implements ILKEventDelegateExtraViewModel.Cost
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventDelegateExtraModel Is Nothing Then
                ' With no model, or in the designer, Cost reads 1. Cost_Visible's default rule
                ' then shows it (1 is not 0), and Cost_Formatted renders a nonzero amount.
                Return Decimal.One
            End If
            Return LKEventDelegateExtraModel.Cost
        End Get
    End Property
    Public ReadOnly Property Cost_Formatted() As String
        Get
            Dim result As String = ""
            ' A user formatter takes precedence; otherwise the "c" format applies the current
            ' culture's currency style, e.g. 12.5 becomes "$12.50" under en-US.
            If Me.UserGetFormattedValue("Cost", result) = False Then result = $"{Cost:c}"
            Return result
        End Get
    End Property
    Public ReadOnly Property Cost_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Cost", result) = False Then result = XperiosLanguage.GetLanguageString("Cost", "Cost")
            Return result
        End Get
    End Property
    Public ReadOnly Property Cost_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default visibility logic
                    If Cost = 0D Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VATCode As Guid Implements ILKEventDelegateExtraViewModel.VATCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventDelegateExtraModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKEventDelegateExtraModel.VATCode
        End Get
    End Property
    Public ReadOnly Property VATCode_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("VATCode", result) = False Then result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Return result
        End Get
    End Property
    Public ReadOnly Property VATCode_Visible() As Boolean
        Get
            ' VATCode has no value-based default, so an empty Guid is still shown unless a user
            ' rule hides it.
            Select Case Me.UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default visibility logic
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Notes As String Implements ILKEventDelegateExtraViewModel.Notes
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventDelegateExtraModel Is Nothing Then
                ' Notes returns this placeholder text without a model, so Notes_Visible's default
                ' rule shows the field in the designer.
                Return "(Notes Value)"
            End If
            Return LKEventDelegateExtraModel.Notes
        End Get
    End Property
    Public ReadOnly Property Notes_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Notes", result) = False Then result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            Return result
        End Get
    End Property
    Public ReadOnly Property Notes_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default visibility logic
                    If Notes = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Text comes from GetDisplayName; the model setter raises DisplayName so bound text
            ' refreshes after a model swap.
            Return GetDisplayName()
        End Get
    End Property
    ''' <summary>
    ''' Overloads hides any base EnsureItemLoadedAsync with the same signature. When a model is
    ''' already present, the ID argument is not consulted, so passing a different ID does not
    ''' reload.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync(ID As System.Guid) As Task(Of ServerReplyContext)
        If LKEventDelegateExtraModel Is Nothing Then
            ' A new proxy instance is created for each load and asked for the single item with
            ' this ID.
            Dim reply As ServerLKModelReplyContext(Of LKEventDelegateExtraModel) = Await New Tortenix.Xperios.DataProxy.EventDelegateExtraProxy().EventDelegateExtraLookupItemAsync(ID)
            ' On failure the reply is converted and returned as is, and the model stays Nothing,
            ' so a later call tries the lookup again.
            If reply.Success <> True Then
                Return reply.ToServerReplyContext()
            End If
            ' Assigning through the property rather than the base slot raises every change
            ' notification the setter lists.
            LKEventDelegateExtraModel = reply.Model
        End If
        ' The already-loaded path and the freshly-loaded path both return a new
        ' ServerReplyContext; only a failed lookup returns something else.
        Return New ServerReplyContext()
    End Function
End Class
