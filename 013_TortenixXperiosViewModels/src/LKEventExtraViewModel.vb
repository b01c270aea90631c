' Wraps one LKEventExtraModel for display and exposes each of its fields as a bindable value
' together with a caption and a visibility flag. The model is stored in the base class's
' LKBaseModel slot, and every field getter reads through the LKEventExtraModel property. In design
' mode, or while no model is loaded, the getters return placeholder values instead. Captions and
' visibility first consult user-level overrides from the base class, then fall back to language
' strings or to a check on whether the field has a value. EnsureItemLoadedAsync fills the model
' from the server once; until it does, callers see only placeholders.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Public Class LKEventExtraViewModel
    Inherits LKBaseViewModel
    Implements ILKEventExtraViewModel

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Reads back whatever the base class holds in LKBaseModel. Setting it raises a change
    ''' notification for this name only; the field, label and visibility properties below read
    ''' through it and raise no notifications of their own.
    ''' </summary>
    Public Property LKEventExtraModel As LKEventExtraModel Implements ILKEventExtraViewModel.LKEventExtraModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKEventExtraModel)
            LKBaseModel = value
            RaisePropertyChanged(NameOf(LKEventExtraModel))
        End Set
    End Property

    ''' <summary>
    ''' In a Guid property, Return Nothing yields Guid.Empty, so an unloaded or design-time item
    ''' reports an all-zero ID rather than failing.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventExtraModel Is Nothing Then
                Return Nothing
            End If

            Return LKEventExtraModel.ID
        End Get
    End Property

    Public ReadOnly Property EventExtra_Label As String
        Get
            Dim sName As String = ""
            ' UserGetLabelDsc gets the first say on the caption. Only when it returns False is the
            ' language table consulted with the key "EventExtra" and the English fallback text.
            ' Otherwise sName is returned as it stands after that call.
            If UserGetLabelDsc("EventExtra", sName) = False Then
                sName = XperiosLanguage.GetLanguageString("EventExtra", "Event Extra")
            End If
            Return sName
        End Get
    End Property

    Public ReadOnly Property EventExtra_Visible As Boolean
        Get
            ' Hide maps to False and Show to True. Notspecified also maps to True here, because
            ' this entry has no value of its own to test. Any other enum value falls to Case Else
            ' and hides the field.
            Select Case UserCodeCheckVisibility("EventExtra")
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
    ''' <summary>
    ''' The design-mode placeholder gives a designer surface visible text. The same placeholder
    ''' appears at run time whenever no model has been loaded yet.
    ''' </summary>
    Public ReadOnly Property EventExtraDsc As String Implements ILKEventExtraViewModel.EventExtraDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventExtraModel Is Nothing Then
                Return "(EventExtraDsc Value)"

            End If

            Return LKEventExtraModel.EventExtraDsc
        End Get
    End Property

    Public ReadOnly Property EventExtraDsc_Label As String
        Get
            Dim sName As String = ""
            If UserGetLabelDsc("EventExtraDsc", sName) = False Then
                sName = XperiosLanguage.GetLanguageString("EventExtraDsc", "Event Extra")
            End If
            Return sName
        End Get
    End Property

    Public ReadOnly Property EventExtraDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtraDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit setting, the field is shown only when it has text. VB's
                    ' string = treats Nothing as equal to "", so a null description also hides it.
                    ' While no model is loaded, the placeholder text is non-empty, so the field
                    ' stays visible.
                    If EventExtraDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Follows the same pattern as EventExtraDsc: a placeholder when in design mode or unloaded,
    ''' otherwise the model's value.
    ''' </summary>
    Public ReadOnly Property EventExtraInfo As String Implements ILKEventExtraViewModel.EventExtraInfo
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventExtraModel Is Nothing Then
                Return "(EventExtraInfo Value)"

            End If

            Return LKEventExtraModel.EventExtraInfo
        End Get
    End Property

    Public ReadOnly Property EventExtraInfo_Label As String
        Get
            Dim sName As String = ""
            If UserGetLabelDsc("EventExtraInfo", sName) = False Then
                sName = XperiosLanguage.GetLanguageString("EventExtraInfo", "Event Extra Info")
            End If
            Return sName
        End Get
    End Property

    Public ReadOnly Property EventExtraInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtraInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Notspecified setting hides the info field when it is empty or Nothing,
                    ' just as for the description.
                    If EventExtraInfo = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' An unloaded item gives Guid.Empty, since Nothing converts to the empty Guid for this value
    ''' type.
    ''' </summary>
    Public ReadOnly Property EventID As Guid Implements ILKEventExtraViewModel.EventID
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventExtraModel Is Nothing Then
                Return Nothing
            End If

            Return LKEventExtraModel.EventID
        End Get
    End Property

    Public ReadOnly Property EventID_Label As String
        Get
            Dim sName As String = ""
            If UserGetLabelDsc("EventID", sName) = False Then
                sName = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return sName
        End Get
    End Property

    Public ReadOnly Property EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Unlike the text fields, EventID is not tested for emptiness. Under Notspecified
                ' it is shown even when it is Guid.Empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tags follow the same placeholder rule as the other text fields.
    ''' </summary>
    Public ReadOnly Property EventExtraTags As String Implements ILKEventExtraViewModel.EventExtraTags
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventExtraModel Is Nothing Then
                Return "(EventExtraTags Value)"

            End If

            Return LKEventExtraModel.EventExtraTags
        End Get
    End Property

    Public ReadOnly Property EventExtraTags_Label As String
        Get
            Dim sName As String = ""
            If UserGetLabelDsc("EventExtraTags", sName) = False Then
                sName = XperiosLanguage.GetLanguageString("EventExtraTags", "Event Extra Tags")
            End If
            Return sName
        End Get
    End Property

    Public ReadOnly Property EventExtraTags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtraTags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing tag string hides the field under Notspecified.
                    If EventExtraTags = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The placeholder fee is 1, not 0, so the Notspecified visibility rule below keeps the fee
    ''' shown while no model is loaded.
    ''' </summary>
    Public ReadOnly Property EventExtraFee As Decimal Implements ILKEventExtraViewModel.EventExtraFee
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventExtraModel Is Nothing Then
                Return 1
            End If

            Return LKEventExtraModel.EventExtraFee
        End Get
    End Property

    Public ReadOnly Property EventExtraFee_Formatted As String
        Get
            Dim sFormatted As String = ""
            ' A user-level formatter takes precedence. Without one, the fee is formatted as
            ' currency using the current culture; for example, 12.5 under an en-US culture becomes
            ' "$12.50".
            If UserGetFormattedValue("EventExtraFee", sFormatted) = False Then
                sFormatted = String.Format("{0:c}", EventExtraFee)
            End If
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property EventExtraFee_Label As String
        Get
            Dim sName As String = ""
            If UserGetLabelDsc("EventExtraFee", sName) = False Then
                sName = XperiosLanguage.GetLanguageString("EventExtraFee", "Event Extra Fee")
            End If
            Return sName
        End Get
    End Property

    Public ReadOnly Property EventExtraFee_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtraFee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only an exact zero hides the fee under Notspecified. Negative fees are still
                    ' shown.
                    If EventExtraFee = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' An unloaded item gives Guid.Empty.
    ''' </summary>
    Public ReadOnly Property LedgerCode As Guid Implements ILKEventExtraViewModel.LedgerCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventExtraModel Is Nothing Then
                Return Nothing
            End If

            Return LKEventExtraModel.LedgerCode
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim sName As String = ""
            If UserGetLabelDsc("LedgerCode", sName) = False Then
                sName = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return sName
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Like EventID, LedgerCode is shown under Notspecified without checking whether it
                ' is empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The nullable result separates "no VAT code" (Nothing) from a loaded code. In design mode or
    ''' when unloaded, it returns Guid.Empty wrapped as a value, so HasValue is True.
    ''' </summary>
    Public ReadOnly Property VATCode As Guid? Implements ILKEventExtraViewModel.VATCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventExtraModel Is Nothing Then
                Return Guid.Empty
            End If

            ' Passes the model's code through only when it holds a value. A model with no VAT code
            ' yields Nothing.
            If LKEventExtraModel IsNot Nothing AndAlso LKEventExtraModel.VATCode.HasValue = True Then
                Return LKEventExtraModel.VATCode
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim sName As String = ""
            If UserGetLabelDsc("VATCode", sName) = False Then
                sName = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return sName
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visibility under Notspecified depends on HasValue, not on the Guid itself. A
                    ' model with no code hides the field, but the unloaded placeholder Guid.Empty
                    ' keeps it shown.
                    If VATCode.HasValue = False Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' As with the fee, the placeholder is 1, so the zero test in SelectionGroup_Visible keeps the
    ''' field shown while no model is loaded.
    ''' </summary>
    Public ReadOnly Property SelectionGroup As Integer Implements ILKEventExtraViewModel.SelectionGroup
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventExtraModel Is Nothing Then
                Return 1
            End If

            Return LKEventExtraModel.SelectionGroup
        End Get
    End Property

    Public ReadOnly Property SelectionGroup_Label As String
        Get
            Dim sName As String = ""
            If UserGetLabelDsc("SelectionGroup", sName) = False Then
                sName = XperiosLanguage.GetLanguageString("SelectionGroup", "Selection Group")
            End If
            Return sName
        End Get
    End Property

    Public ReadOnly Property SelectionGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SelectionGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A SelectionGroup of 0 hides the field under Notspecified. Any other value,
                    ' including negative ones, shows it.
                    If SelectionGroup = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The placeholder capacity of 1 keeps Capacity_Visible True before loading.
    ''' </summary>
    Public ReadOnly Property Capacity As Integer Implements ILKEventExtraViewModel.Capacity
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventExtraModel Is Nothing Then
                Return 1
            End If

            Return LKEventExtraModel.Capacity
        End Get
    End Property

    Public ReadOnly Property Capacity_Label As String
        Get
            Dim sName As String = ""
            If UserGetLabelDsc("Capacity", sName) = False Then
                sName = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If
            Return sName
        End Get
    End Property

    Public ReadOnly Property Capacity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Capacity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A capacity of exactly 0 hides the field when no explicit setting exists.
                    If Capacity = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The placeholder position of 1 keeps Position_Visible True before loading.
    ''' </summary>
    Public ReadOnly Property Position As Integer Implements ILKEventExtraViewModel.Position
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventExtraModel Is Nothing Then
                Return 1
            End If

            Return LKEventExtraModel.Position
        End Get
    End Property

    Public ReadOnly Property Position_Label As String
        Get
            Dim sName As String = ""
            If UserGetLabelDsc("Position", sName) = False Then
                sName = XperiosLanguage.GetLanguageString("Position", "Position")
            End If
            Return sName
        End Get
    End Property

    Public ReadOnly Property Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A position of 0 hides the field under Notspecified.
                    If Position = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The base class's GetDisplayName is tried first. If it returns an empty string, the
    ''' description is used instead. While no model is loaded, that gives "(EventExtraDsc Value)".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim sDisplayName As String = GetDisplayName()

            If sDisplayName = "" Then
                sDisplayName = EventExtraDsc
            End If

            Return sDisplayName
        End Get
    End Property

    ''' <summary>
    ''' Inside this function, ID refers to the parameter, not the ID property. If a model is already
    ''' present, the function returns a new reply at once and makes no server call. The ID argument
    ''' is not compared with the loaded model's ID, so an item already loaded is kept as is.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKEventExtraModel IsNot Nothing Then
            Return New ServerReplyContext
        End If
        Dim LKEventExtraProxy As New EventExtraProxy()
        ' A new proxy is created for each call, and the lookup for the given ID is awaited before
        ' anything else happens.
        Dim oServerReply As ServerLKModelReplyContext(Of LKEventExtraModel) = Await LKEventExtraProxy.EventExtraLookupItemAsync(ID)

        ' IF WE ARE IN THE MIDDLE FO SOMETHING BAD AND THE OPERATION DID NOT SUCCESSFULLY COMPLETED, RETURN
        If oServerReply.Success = False Then
            ' On failure, the server's reply is converted and passed back, and LKEventExtraModel
            ' stays Nothing. The getters therefore keep returning placeholders, and a later call
            ' will try the lookup again.
            Return oServerReply.ToServerReplyContext
        End If

        ' Assigning through the property stores the model in LKBaseModel and raises the change
        ' notification, so bindings on LKEventExtraModel refresh.
        LKEventExtraModel = oServerReply.Model

        ' On success the caller receives a new ServerReplyContext, not the typed reply. The loaded
        ' model is reached through LKEventExtraModel.
        Return New ServerReplyContext
    End Function
End Class
