' Wraps one ledger code model for display in a lookup. Every value property reads from
' LKLedgerCodeModel, and each one falls back to fixed placeholder values when that model is
' Nothing or the designer is running. Each field has a _Label and a _Visible property. The labels
' come from user settings or from language strings, and visibility comes from user visibility
' settings. GetItem fills the model from the server. LKLedgerCodeViewModelCollection sets the
' model directly when it loads items in bulk.
Imports System.ComponentModel.Composition
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' One instance wraps one model. The model is assigned either by the owning collection or by
''' GetItem before the values mean anything.
''' </summary>
Public Class LKLedgerCodeViewModel
    Inherits LKBaseViewModel
    Implements ILKLedgerCodeViewModel

#Region "Public Properties"

    ''' <summary>
    ''' This is the only data source for ID, LedgerCodeDsc, LedgerCodeRef and Archive. Until it is
    ''' set, those properties return their placeholder values.
    ''' </summary>
    Public Property LKLedgerCodeModel As LKLedgerCodeModel Implements ILKLedgerCodeViewModel.LKLedgerCodeModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            If Not Core.ViewModels.Bootstrapper.isDesignMode Then
                ' With a model, the ID goes to a string and is parsed back into the same Guid.
                ' Without a model, a fixed placeholder Guid is parsed. The collection matches
                ' items on this ID in RefreshModifiedItem.
                Return Guid.Parse(If(LKLedgerCodeModel Is Nothing, "00000000-0000-0000-0000-000000000000", LKLedgerCodeModel.ID.ToString))
            Else
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
        End Get
    End Property

#Region "LedgerCode"

    Public ReadOnly Property LedgerCode_Label() As String
        Get
            ' UserGetLabelDsc fills suggestedLabel by reference. The language lookup runs only
            ' when it reports no user label, and the second argument is the default text.
            Dim suggestedLabel As String = ""
            If Not UserGetLabelDsc("LedgerCode", suggestedLabel) Then
                suggestedLabel = Language.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return suggestedLabel
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Visible() As Boolean
        Get
            ' Only AlwaysReadOnly and AlwaysVisible return True. IsVisible and any other value
            ' return False.
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysReadOnly
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "LedgerCodeDsc"


    Public ReadOnly Property LedgerCodeDsc() As String Implements ILKLedgerCodeViewModel.LedgerCodeDsc
        Get
            If Not Core.ViewModels.Bootstrapper.isDesignMode Then
                ' Without a model this returns bracketed placeholder text rather than an empty
                ' string. That text still passes the prefix filter and still counts as a non-empty
                ' display name.
                Return If(LKLedgerCodeModel Is Nothing, "(LedgerCodeDsc Value)", LKLedgerCodeModel.LedgerCodeDsc)
            Else
                Return "(LedgerCodeDsc Value)"
            End If
        End Get
    End Property


    Public ReadOnly Property LedgerCodeDsc_Label() As String
        Get
            Dim suggestedLabel As String = ""
            If Not UserGetLabelDsc("LedgerCodeDsc", suggestedLabel) Then
                suggestedLabel = Language.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            End If
            Return suggestedLabel
        End Get
    End Property
    Public ReadOnly Property LedgerCodeDsc_Visible() As Boolean
        Get
            ' Same mapping as LedgerCode_Visible, except that AlwaysVisible also requires a
            ' non-empty description. For example, with no model the placeholder text is non-empty,
            ' so AlwaysVisible gives True.
            Select Case UserCodeCheckVisibility("LedgerCodeDsc")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysReadOnly
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    If LedgerCodeDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "LedgerCodeRef"


    Public ReadOnly Property LedgerCodeRef() As String Implements ILKLedgerCodeViewModel.LedgerCodeRef
        Get
            If Not Core.ViewModels.Bootstrapper.isDesignMode Then
                Return If(LKLedgerCodeModel Is Nothing, "(LedgerCodeRef Value)", LKLedgerCodeModel.LedgerCodeRef)
            Else
                Return "(LedgerCodeRef Value)"
            End If
        End Get
    End Property


    Public ReadOnly Property LedgerCodeRef_Label() As String
        Get
            Dim suggestedLabel As String = ""
            If Not UserGetLabelDsc("LedgerCodeRef", suggestedLabel) Then
                suggestedLabel = Language.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            End If
            Return suggestedLabel
        End Get
    End Property
    Public ReadOnly Property LedgerCodeRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCodeRef")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysReadOnly
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    ' An empty reference hides the field even when the user setting is
                    ' AlwaysVisible.
                    If LedgerCodeRef = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "Archive"


    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Not Core.ViewModels.Bootstrapper.isDesignMode Then
                ' No model, or design mode, reads as not archived. That keeps such items in the
                ' collection's filtered list when archived items are excluded.
                Return If(LKLedgerCodeModel Is Nothing, False, LKLedgerCodeModel.Archive)
            Else
                Return False
            End If
        End Get
    End Property


    Public ReadOnly Property Archive_Label() As String
        Get
            Dim suggestedLabel As String = ""
            If Not UserGetLabelDsc("Archive", suggestedLabel) Then
                suggestedLabel = Language.GetLanguageString("Archive", "Archive")
            End If
            Return suggestedLabel
        End Get
    End Property
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysReadOnly
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region


    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' A user-defined abbreviation wins. Otherwise the abbreviation is derived from
            ' DisplayName, which can itself fall back to the description.
            Dim displayAbbreviation As String = GetAbbrv()

            If displayAbbreviation = "" Then
                displayAbbreviation = CoreFunctions.GetAbbreviation(DisplayName)
            End If

            Return displayAbbreviation
        End Get

    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Falls back to LedgerCodeDsc when GetDisplayName gives an empty string. Without a
            ' model, both the name and the abbreviation therefore come from the placeholder text.
            Dim displayText As String = GetDisplayName()

            If displayText = "" Then displayText = LedgerCodeDsc

            Return displayText
        End Get

    End Property

#End Region

#Region "Item Lookup"
    ''' <summary>
    ''' Fetches one item by ID through a new proxy.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim SVLKReply As ServerLKModelReplyContext(Of LKLedgerCodeModel)
        Dim LKProxy As New LedgerCodeProxy
        SVLKReply = Await LKProxy.LedgerCodeLookupItemAsync(ID, False)
        ' On failure, the server reply is converted and returned, and the current model is left
        ' unchanged.
        If Not SVLKReply.Success Then
            Return SVLKReply.ToServerReplyContext
        Else
            ' On success the model is replaced, so every value property now reads the fetched
            ' record.
            LKLedgerCodeModel = SVLKReply.Model
        End If
        Return New ServerReplyContext
    End Function
#End Region

End Class
