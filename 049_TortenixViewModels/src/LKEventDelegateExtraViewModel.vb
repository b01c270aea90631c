' A read-only view model that wraps one LKEventDelegateExtraModel record and exposes each of its
' fields to a view as a value, a label, a visibility flag and, for money fields, a formatted
' string. Every value getter reads the wrapped model, but returns a placeholder in design mode or
' while no model is set, so bindings never hit a null model. Labels and formats first ask the
' base-class helpers for a user-defined override and fall back to a language lookup or currency
' formatting. Visibility asks UserCodeCheckVisibility for a mode per field key. GetItem fills the
' model from a server lookup.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKEventDelegateExtraViewModel
    Inherits LKBaseViewModel
    Implements ILKEventDelegateExtraViewModel


    ''' <summary>
    ''' Backing record for all value properties. GetItem replaces it after a successful lookup, and
    ''' while it is Nothing each value getter returns its placeholder instead of throwing.
    ''' </summary>
    Public Property LKEventDelegateExtraModel As LKEventDelegateExtraModel Implements ILKEventDelegateExtraViewModel.LKEventDelegateExtraModel
    ''' <summary>
    ''' Returns a placeholder Guid in design mode or before a model is set, otherwise the record's
    ''' own ID.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateExtraModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKEventDelegateExtraModel.ID
        End Get
    End Property
    ''' <summary>
    ''' Label pattern shared by every _Label property. If UserGetLabelDsc returns True, the text it
    ''' left in sLabelText is used. Otherwise the language table is queried by the same key, with
    ''' the English text as the default.
    ''' </summary>
    Public ReadOnly Property EventDelegateExtra_Label As String
        Get
            Dim sLabelText As String = ""
            If UserGetLabelDsc("EventDelegateExtra", sLabelText) = False Then
                sLabelText = Language.GetLanguageString("EventDelegateExtra", "Event Delegate Extra")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Visibility pattern: hidden gives False, visible gives True, and any mode outside the three
    ''' cases also gives False. For this field checked adds no condition and behaves like visible,
    ''' unlike the numeric fields below.
    ''' </summary>
    Public ReadOnly Property EventDelegateExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegateExtra")
                Case CheckVisibilityEnum.hidden
                    Return False

                Case CheckVisibilityEnum.visible
                    Return True

                Case CheckVisibilityEnum.checked
                    Return True
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Guid key of the linked event extra, with the same placeholder rule as ID.
    ''' </summary>
    Public ReadOnly Property EventExtra As Guid Implements ILKEventDelegateExtraViewModel.EventExtra
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateExtraModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKEventDelegateExtraModel.EventExtra
        End Get
    End Property
    Public ReadOnly Property EventExtra_Label As String
        Get
            Dim sLabelText As String = ""
            If UserGetLabelDsc("EventExtra", sLabelText) = False Then
                sLabelText = Language.GetLanguageString("EventExtra", "Event Extra")
            End If
            Return sLabelText
        End Get
    End Property
    Public ReadOnly Property EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtra")
                Case CheckVisibilityEnum.hidden
                    Return False

                Case CheckVisibilityEnum.visible
                    Return True

                Case CheckVisibilityEnum.checked
                    Return True
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Guid key of the linked event delegate, with the same placeholder rule as ID.
    ''' </summary>
    Public ReadOnly Property EventDelegate As Guid Implements ILKEventDelegateExtraViewModel.EventDelegate
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateExtraModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKEventDelegateExtraModel.EventDelegate
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Label As String
        Get
            Dim sLabelText As String = ""
            If UserGetLabelDsc("EventDelegate", sLabelText) = False Then
                sLabelText = Language.GetLanguageString("EventDelegate", "Event Delegate")
            End If
            Return sLabelText
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate")
                Case CheckVisibilityEnum.hidden
                    Return False

                Case CheckVisibilityEnum.visible
                    Return True

                Case CheckVisibilityEnum.checked
                    Return True
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' The placeholder is 1, not 0, so in design mode a checked Cost_Visible still shows the field.
    ''' </summary>
    Public ReadOnly Property Cost As Decimal Implements ILKEventDelegateExtraViewModel.Cost
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateExtraModel Is Nothing Then
                Return 1
            End If
            Return LKEventDelegateExtraModel.Cost
        End Get
    End Property
    ''' <summary>
    ''' Formatting pattern for money fields: a user override from UserGetFormattedValue wins,
    ''' otherwise "{0:c}" formats with the current culture's currency symbol and decimals, e.g. 12.5
    ''' becomes the culture's form of twelve and a half currency units.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("Cost", sFormatted) = False Then
                sFormatted = String.Format("{0:c}", Cost)
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property Cost_Label As String
        Get
            Dim sLabelText As String = ""
            If UserGetLabelDsc("Cost", sLabelText) = False Then
                sLabelText = Language.GetLanguageString("Cost", "Cost")
            End If
            Return sLabelText
        End Get
    End Property
    ''' <summary>
    ''' Under checked the field is shown only when it has a value: Cost 0 gives False, Cost 12.50
    ''' gives True.
    ''' </summary>
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case CheckVisibilityEnum.hidden
                    Return False

                Case CheckVisibilityEnum.visible
                    Return True

                Case CheckVisibilityEnum.checked
                    If Cost = 0 Then Return False
                    Return True
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Nullable VAT code. In design mode or with no model it returns a placeholder Guid that does
    ''' have a value, so checked visibility is True there. Otherwise the model's nullable value is
    ''' passed through, keeping Nothing as Nothing.
    ''' </summary>
    Public ReadOnly Property VATCode As Guid? Implements ILKEventDelegateExtraViewModel.VATCode
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateExtraModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKEventDelegateExtraModel.VATCode.HasValue Then
                Return LKEventDelegateExtraModel.VATCode
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property VATCode_Label As String
        Get
            Dim sLabelText As String = ""
            If UserGetLabelDsc("VATCode", sLabelText) = False Then
                sLabelText = Language.GetLanguageString("VATCode", "VATCode")
            End If
            Return sLabelText
        End Get
    End Property
    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case CheckVisibilityEnum.hidden
                    Return False

                Case CheckVisibilityEnum.visible
                    Return True

                Case CheckVisibilityEnum.checked
                    ' Under checked the field is hidden when the record has no VAT code at all.
                    If Not VATCode.HasValue Then Return False
                    Return True
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Single, unlike the Decimal money fields, and placeholder 1 in design mode or with no model.
    ''' </summary>
    Public ReadOnly Property VATRate As Single Implements ILKEventDelegateExtraViewModel.VATRate
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateExtraModel Is Nothing Then
                Return 1
            End If
            Return LKEventDelegateExtraModel.VATRate
        End Get
    End Property
    Public ReadOnly Property VATRate_Label As String
        Get
            Dim sLabelText As String = ""
            If UserGetLabelDsc("VATRate", sLabelText) = False Then
                sLabelText = Language.GetLanguageString("VATRate", "VATRate")
            End If
            Return sLabelText
        End Get
    End Property
    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case CheckVisibilityEnum.hidden
                    Return False

                Case CheckVisibilityEnum.visible
                    Return True

                Case CheckVisibilityEnum.checked
                    ' Exact comparison against 0 on a Single, so only a rate of exactly zero hides
                    ' the field under checked.
                    If VATRate = 0 Then Return False
                    Return True
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' VAT amount as stored on the record; nothing here recomputes it from Cost or VATRate.
    ''' </summary>
    Public ReadOnly Property VATValue As Decimal Implements ILKEventDelegateExtraViewModel.VATValue
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateExtraModel Is Nothing Then
                Return 1
            End If
            Return LKEventDelegateExtraModel.VATValue
        End Get
    End Property
    Public ReadOnly Property VATValue_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("VATValue", sFormatted) = False Then
                ' Same currency fallback as Cost_Formatted.
                sFormatted = String.Format("{0:c}", VATValue)
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property VATValue_Label As String
        Get
            Dim sLabelText As String = ""
            If UserGetLabelDsc("VATValue", sLabelText) = False Then
                sLabelText = Language.GetLanguageString("VATValue", "VATValue")
            End If
            Return sLabelText
        End Get
    End Property
    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case CheckVisibilityEnum.hidden
                    Return False

                Case CheckVisibilityEnum.visible
                    Return True

                Case CheckVisibilityEnum.checked
                    ' A zero VAT amount hides the field under checked.
                    If VATValue = 0 Then Return False
                    Return True
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Goods value as stored on the record, with placeholder 1 like the other money fields.
    ''' </summary>
    Public ReadOnly Property GoodsValue As Decimal Implements ILKEventDelegateExtraViewModel.GoodsValue
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateExtraModel Is Nothing Then
                Return 1
            End If
            Return LKEventDelegateExtraModel.GoodsValue
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Formatted() As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("GoodsValue", sFormatted) = False Then
                ' Same currency fallback as Cost_Formatted.
                sFormatted = String.Format("{0:c}", GoodsValue)
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim sLabelText As String = ""
            If UserGetLabelDsc("GoodsValue", sLabelText) = False Then
                sLabelText = Language.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return sLabelText
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case CheckVisibilityEnum.hidden
                    Return False

                Case CheckVisibilityEnum.visible
                    Return True

                Case CheckVisibilityEnum.checked
                    ' A zero goods value hides the field under checked.
                    If GoodsValue = 0 Then Return False
                    Return True
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' The placeholder here is literal sample text rather than empty, so design-time layouts show
    ''' something in the notes field.
    ''' </summary>
    Public ReadOnly Property Notes As String Implements ILKEventDelegateExtraViewModel.Notes
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateExtraModel Is Nothing Then
                Return "(Notes Value)"
            End If
            Return LKEventDelegateExtraModel.Notes
        End Get
    End Property
    Public ReadOnly Property Notes_Label As String
        Get
            Dim sLabelText As String = ""
            If UserGetLabelDsc("Notes", sLabelText) = False Then
                sLabelText = Language.GetLanguageString("Notes", "Notes")
            End If
            Return sLabelText
        End Get
    End Property
    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case CheckVisibilityEnum.hidden
                    Return False

                Case CheckVisibilityEnum.visible
                    Return True

                Case CheckVisibilityEnum.checked
                    ' In VB, comparing Nothing with "" by = is True, so under checked both empty
                    ' and null notes hide the field.
                    If Notes = "" Then Return False
                    Return True
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Prefers the abbreviation supplied by the base class's GetAbbrv. When that is empty, it
    ''' derives one from DisplayName through GetAbbreviation.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim sAbbrv As String = GetAbbrv()
            If sAbbrv = "" Then sAbbrv = GetAbbreviation(DisplayName)
            Return sAbbrv
        End Get
    End Property

    ''' <summary>
    ''' Delegates entirely to the base class's GetDisplayName. AbbrvDsc relies on this when no
    ''' explicit abbreviation exists.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim sDisplayName As String = GetDisplayName()

            Return sDisplayName
        End Get
    End Property

    ''' <summary>
    ''' Loads the record for ID through a new EventDelegateExtraProxy and awaits the lookup, passing
    ''' False as its second argument. The caller inspects the returned ServerReplyContext to learn
    ''' whether the load worked.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)

        Dim oEventDelegateExtraProxy As New EventDelegateExtraProxy
        Dim oResults As ServerLKModelReplyContext(Of LKEventDelegateExtraModel)

        oResults = Await oEventDelegateExtraProxy.EventDelegateExtraLookupItemAsync(ID, False)
        ' On failure the server reply is converted and returned as is, and the model already held,
        ' possibly Nothing, is left untouched, so the properties keep showing old or placeholder
        ' values.
        If oResults.Success = False Then Return oResults.ToServerReplyContext

        ' Only after a successful lookup is the wrapped model replaced, which switches every value
        ' property from placeholder to real data.
        LKEventDelegateExtraModel = oResults.Model

        ' Success is signalled by a freshly constructed ServerReplyContext rather than the
        ' lookup's own reply.
        Return New ServerReplyContext

    End Function

End Class
