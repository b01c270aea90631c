' Wraps one event-extra lookup record for display in selection lists, with every data property
' reading LKEventExtraModel. Each data property from EventExtraDsc onward has a _Label companion
' and a _Visible companion, both driven by base-class user-code hooks. Labels come from
' UserGetLabelDsc when it succeeds, otherwise from Language.GetLanguageString keyed by the
' property name. Visibility maps the CheckVisibilityEnum result from UserCodeCheckVisibility, and
' ConditionallyVisible hides empty or zero values. In design mode or before a model is assigned,
' the data getters return fixed sample values; GetItem fills the model from the server, and
' DisplayName and AbbrvDsc fall back to the description when the base class supplies nothing.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Tortenix.DataProxy

''' <summary>
''' Lookup view model for an event extra, used during selections.
''' </summary>
Public Class LKEventExtraViewModel
    Inherits LKBaseViewModel
    Implements ILKEventExtraViewModel

#Region "Structures"
    ''' <summary>
    ''' This is the single source for every data getter below; while it is Nothing, the getters
    ''' return their design-time values instead of reading it. GetItem replaces it after a
    ''' successful server lookup.
    ''' </summary>
    Public Property LKEventExtraModel As LKEventExtraModel Implements ILKEventExtraViewModel.LKEventExtraModel
    ''' <summary>
    ''' Overrides the base key, falling back to a fixed Guid in design mode or with no model, as
    ''' EventID and LedgerCode also do.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKEventExtraModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKEventExtraModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Holds a string representing the EventExtra text for LanguageLookup
    ''' </summary>
    ''' <value>English 'EventExtra'</value>
    ''' <returns>System.String.</returns>
    Public ReadOnly Property EventExtra_Label() As String
        Get
            ' UserGetLabelDsc gets first chance at the text, and the language lookup is used only
            ' when it reports False. Here the lookup is keyed by the literal "EventExtra"; no
            ' property of that name exists in this class.
            Dim ReturnString As String = ""
            If Not UserGetLabelDsc("EventExtra", ReturnString) Then ReturnString = Language.GetLanguageString("EventExtra", "Event Extra")
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Returns True if EventExtra is displayed, False if not
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property EventExtra_Visible() As Boolean
        Get
            ' ConditionallyVisible shows the field unconditionally here, there being no value to
            ' test; any unrecognised result hides it.
            Select Case UserCodeCheckVisibility("EventExtra")
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ConditionallyVisible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Holds a string representing the EventExtraDsc text for LanguageLookup
    ''' </summary>
    ''' <value>English 'EventExtraDsc'</value>
    ''' <returns>System.String.</returns>
    Public ReadOnly Property EventExtraDsc_Label() As String
        Get
            Dim ReturnString As String = ""
            ' NameOf ties the lookup key to the property name, so renaming EventExtraDsc also
            ' renames the key that the user code and language tables must match.
            If Not UserGetLabelDsc(NameOf(EventExtraDsc), ReturnString) Then ReturnString = Language.GetLanguageString(NameOf(EventExtraDsc), "Event Extra")
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Returns True if EventExtraDsc is displayed, False if not
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property EventExtraDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventExtraDsc))
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ConditionallyVisible
                    ' A Nothing or empty description hides the field, since VB string comparison
                    ' treats Nothing as equal to an empty string. In design mode the getter
                    ' returns its sample text, so the field shows there.
                    If EventExtraDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Design mode or a missing model yields the literal sample text, so DisplayName and the
    ''' conditional visibility check see a non-empty value in those cases.
    ''' </summary>
    Public ReadOnly Property EventExtraDsc As String Implements ILKEventExtraViewModel.EventExtraDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKEventExtraModel Is Nothing Then Return "(EventExtraDsc Value)"
            Return LKEventExtraModel.EventExtraDsc
        End Get
    End Property

    ''' <summary>
    ''' Holds a string representing the EventExtraInfo text for LanguageLookup
    ''' </summary>
    ''' <value>English 'EventExtraInfo'</value>
    ''' <returns>System.String.</returns>
    Public ReadOnly Property EventExtraInfo_Label() As String
        Get
            Dim ReturnString As String = ""
            If Not UserGetLabelDsc(NameOf(EventExtraInfo), ReturnString) Then ReturnString = Language.GetLanguageString(NameOf(EventExtraInfo), "Event Extra Info")
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Returns True if EventExtraInfo is displayed, False if not
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property EventExtraInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventExtraInfo))
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ConditionallyVisible
                    ' Uses the same empty test as EventExtraDsc: a Nothing or empty info string
                    ' hides the field when visibility is conditional.
                    If EventExtraInfo = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventExtraInfo As String Implements ILKEventExtraViewModel.EventExtraInfo
        Get
            If Bootstrapper.isDesignMode OrElse LKEventExtraModel Is Nothing Then Return "(EventExtraInfo Value)"
            Return LKEventExtraModel.EventExtraInfo
        End Get
    End Property

    ''' <summary>
    ''' Holds a string representing the EventID text for LanguageLookup
    ''' </summary>
    ''' <value>English 'EventID'</value>
    ''' <returns>System.String.</returns>
    Public ReadOnly Property EventID_Label() As String
        Get
            Dim ReturnString As String = ""
            If Not UserGetLabelDsc(NameOf(EventID), ReturnString) Then ReturnString = Language.GetLanguageString(NameOf(EventID), "Event ID")
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Returns True if EventID is displayed, False if not
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property EventID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventID))
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ConditionallyVisible
                    ' EventID is a non-nullable Guid, so ConditionallyVisible has no empty test to
                    ' apply and always shows it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventID As Guid Implements ILKEventExtraViewModel.EventID
        Get
            ' Design mode or no model returns the Guid parsed from the constant string rather than
            ' reading the model.
            If Bootstrapper.isDesignMode OrElse LKEventExtraModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKEventExtraModel.EventID
        End Get
    End Property

    ''' <summary>
    ''' Holds a string representing the EventExtraTags text for LanguageLookup
    ''' </summary>
    ''' <value>English 'EventExtraTags'</value>
    ''' <returns>System.String.</returns>
    Public ReadOnly Property EventExtraTags_Label() As String
        Get
            Dim ReturnString As String = ""
            If Not UserGetLabelDsc(NameOf(EventExtraTags), ReturnString) Then ReturnString = Language.GetLanguageString(NameOf(EventExtraTags), "Event Extra Tags")
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Returns True if EventExtraTags is displayed, False if not
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property EventExtraTags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventExtraTags))
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ConditionallyVisible
                    ' Nothing or empty tags hide the field under conditional visibility.
                    If EventExtraTags = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventExtraTags As String Implements ILKEventExtraViewModel.EventExtraTags
        Get
            If Bootstrapper.isDesignMode OrElse LKEventExtraModel Is Nothing Then Return "(EventExtraTags Value)"
            Return LKEventExtraModel.EventExtraTags
        End Get
    End Property

    ''' <summary>
    ''' Returns EventExtraFee formatted as currency, unless the user code supplies a format
    ''' </summary>
    ''' <returns>System.String.</returns>
    Public ReadOnly Property EventExtraFee_Formatted As String
        Get
            Dim ReturnString As String = ""
            ' A user-supplied format wins; otherwise the "c" standard format renders the fee as
            ' currency in the current culture. For example, a fee of 12.5 prints as "$12.50" under
            ' en-US, with a different symbol and separators in other cultures.
            If Not UserGetFormattedValue(NameOf(EventExtraFee), ReturnString) Then ReturnString = EventExtraFee.ToString("c")
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Holds a string representing the EventExtraFee text for LanguageLookup
    ''' </summary>
    ''' <value>English 'EventExtraFee'</value>
    ''' <returns>System.String.</returns>
    Public ReadOnly Property EventExtraFee_Label() As String
        Get
            Dim ReturnString As String = ""
            If Not UserGetLabelDsc(NameOf(EventExtraFee), ReturnString) Then ReturnString = Language.GetLanguageString(NameOf(EventExtraFee), "Event Extra Fee")
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Returns True if EventExtraFee is displayed, False if not
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property EventExtraFee_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventExtraFee))
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ConditionallyVisible
                    ' A zero fee counts as empty, so under ConditionallyVisible a fee of 0 hides
                    ' the field and 0.01 shows it. The design-time fee of 1 keeps the field
                    ' visible in the designer.
                    If EventExtraFee = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventExtraFee As Decimal Implements ILKEventExtraViewModel.EventExtraFee
        Get
            ' Returns 1 in design mode or without a model, and that value then flows into
            ' EventExtraFee_Formatted and the zero test above.
            If Bootstrapper.isDesignMode OrElse LKEventExtraModel Is Nothing Then Return 1
            Return LKEventExtraModel.EventExtraFee
        End Get
    End Property

    ''' <summary>
    ''' Holds a string representing the LedgerCode text for LanguageLookup
    ''' </summary>
    ''' <value>English 'LedgerCode'</value>
    ''' <returns>System.String.</returns>
    Public ReadOnly Property LedgerCode_Label() As String
        Get
            Dim ReturnString As String = ""
            If Not UserGetLabelDsc(NameOf(LedgerCode), ReturnString) Then ReturnString = Language.GetLanguageString(NameOf(LedgerCode), "Ledger Code")
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Returns True if LedgerCode is displayed, False if not
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LedgerCode))
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ConditionallyVisible
                    ' LedgerCode is a non-nullable Guid, so conditional visibility has nothing to
                    ' test and shows it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LedgerCode As Guid Implements ILKEventExtraViewModel.LedgerCode
        Get
            If Bootstrapper.isDesignMode OrElse LKEventExtraModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKEventExtraModel.LedgerCode
        End Get
    End Property

    ''' <summary>
    ''' Holds a string representing the VATCode text for LanguageLookup
    ''' </summary>
    ''' <value>English 'VATCode'</value>
    ''' <returns>System.String.</returns>
    Public ReadOnly Property VATCode_Label() As String
        Get
            Dim ReturnString As String = ""
            If Not UserGetLabelDsc(NameOf(VATCode), ReturnString) Then ReturnString = Language.GetLanguageString(NameOf(VATCode), "VATCode")
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Returns True if VATCode is displayed, False if not
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VATCode))
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ConditionallyVisible
                    ' Only a missing VAT code hides the field under conditional visibility. In
                    ' design mode the getter returns a Guid rather than Nothing, so the field
                    ' shows there.
                    If VATCode Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VATCode As Guid? Implements ILKEventExtraViewModel.VATCode
        Get
            ' Design mode and a missing model both return a non-null Guid; only a loaded model
            ' whose VATCode is Nothing makes this property Nothing.
            If Bootstrapper.isDesignMode OrElse LKEventExtraModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKEventExtraModel.VATCode Is Nothing Then Return Nothing
            Return LKEventExtraModel.VATCode
        End Get
    End Property

    ''' <summary>
    ''' Holds a string representing the SelectionGroup text for LanguageLookup
    ''' </summary>
    ''' <value>English 'SelectionGroup'</value>
    ''' <returns>System.String.</returns>
    Public ReadOnly Property SelectionGroup_Label() As String
        Get
            Dim ReturnString As String = ""
            If Not UserGetLabelDsc(NameOf(SelectionGroup), ReturnString) Then ReturnString = Language.GetLanguageString(NameOf(SelectionGroup), "Selection Group")
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Returns True if SelectionGroup is displayed, False if not
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property SelectionGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SelectionGroup))
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ConditionallyVisible
                    ' Group 0 hides the field under conditional visibility, while any other value,
                    ' negative ones included, shows it.
                    If SelectionGroup = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SelectionGroup As Integer Implements ILKEventExtraViewModel.SelectionGroup
        Get
            ' Returns the sample value 1 for design mode or no model, the same as Capacity and
            ' Position.
            If Bootstrapper.isDesignMode OrElse LKEventExtraModel Is Nothing Then Return 1
            Return LKEventExtraModel.SelectionGroup
        End Get
    End Property

    ''' <summary>
    ''' Holds a string representing the Capacity text for LanguageLookup
    ''' </summary>
    ''' <value>English 'Capacity'</value>
    ''' <returns>System.String.</returns>
    Public ReadOnly Property Capacity_Label() As String
        Get
            Dim ReturnString As String = ""
            If Not UserGetLabelDsc(NameOf(Capacity), ReturnString) Then ReturnString = Language.GetLanguageString(NameOf(Capacity), "Capacity")
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Returns True if Capacity is displayed, False if not
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property Capacity_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Capacity))
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ConditionallyVisible
                    ' A capacity of 0 hides the field under conditional visibility.
                    If Capacity = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Capacity As Integer Implements ILKEventExtraViewModel.Capacity
        Get
            If Bootstrapper.isDesignMode OrElse LKEventExtraModel Is Nothing Then Return 1
            Return LKEventExtraModel.Capacity
        End Get
    End Property

    ''' <summary>
    ''' Holds a string representing the Position text for LanguageLookup
    ''' </summary>
    ''' <value>English 'Position'</value>
    ''' <returns>System.String.</returns>
    Public ReadOnly Property Position_Label() As String
        Get
            Dim ReturnString As String = ""
            If Not UserGetLabelDsc(NameOf(Position), ReturnString) Then ReturnString = Language.GetLanguageString(NameOf(Position), "Position")
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Returns True if Position is displayed, False if not
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property Position_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Position))
                Case CheckVisibilityEnum.NotVisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ConditionallyVisible
                    ' Position 0 hides the field under conditional visibility, the same zero test
                    ' used by SelectionGroup and Capacity.
                    If Position = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Position As Integer Implements ILKEventExtraViewModel.Position
        Get
            If Bootstrapper.isDesignMode OrElse LKEventExtraModel Is Nothing Then Return 1
            Return LKEventExtraModel.Position
        End Get
    End Property

#End Region

#Region "Overrides"
    ''' <summary>
    ''' Uses the base GetAbbrv result when it is non-empty, and otherwise derives an abbreviation
    ''' from DisplayName. DisplayName may itself come from EventExtraDsc, so an item with no
    ''' configured abbreviation gets one built from its description.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim ReturnString As String = GetAbbrv()
            If ReturnString = "" Then
                ReturnString = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return ReturnString

        End Get
    End Property

    ''' <summary>
    ''' The base GetDisplayName result has priority; an empty result falls back to EventExtraDsc,
    ''' which is the sample text when no model is loaded.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim ReturnString As String = GetDisplayName()
            If ReturnString = "" Then ReturnString = EventExtraDsc
            Return ReturnString
        End Get
    End Property

    ''' <summary>
    ''' Fetches one event extra by ID through EventExtraProxy, passing False as the second argument.
    ''' On failure the proxy's reply is converted and returned, and the current model is left as it
    ''' was.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim DP As New EventExtraProxy()
        Dim responseCTX = Await DP.EventExtraLookupItemAsync(ID, False)
        If Not responseCTX.Success Then Return responseCTX.ToServerReplyContext

        ' This is reached only on success, and every data getter reads from the new model on its
        ' next evaluation.
        LKEventExtraModel = responseCTX.Model

        ' Success returns a new ServerReplyContext rather than the proxy's reply.
        Return New ServerReplyContext()
    End Function
#End Region

End Class
