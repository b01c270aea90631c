' Presents one contact activity attachment record to the UI as read-only values, each paired with
' a display label and a visibility flag. Every value getter reads through
' LKContactActivityAttachmentModel on each call and returns a fixed placeholder instead when in
' design mode or when no model is set. Labels and visibility first ask the base class's user
' lookups, keyed by the field name string, and fall back to a language string or a per-field rule.
' GetItem fills the model from a proxy lookup; the public model property can also be assigned
' directly, and the getters then read the new record.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKContactActivityAttachmentViewModel
    Inherits LKBaseViewModel
    Implements ILKContactActivityAttachmentViewModel




#Region "IModelBindableViewModel Support"
    ''' <summary>
    ''' Falls back to the same parsed constant Guid as ContactActivity whenever there is no model,
    ''' so callers cannot tell an unloaded view model from that value by ID alone.
    ''' </summary>
    Public Overrides ReadOnly Property ID As System.Guid
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKContactActivityAttachmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKContactActivityAttachmentModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Backing record for every value getter in this class; it stays Nothing until GetItem succeeds
    ''' or a caller assigns it.
    ''' </summary>
    Public Property LKContactActivityAttachmentModel As LKContactActivityAttachmentModel Implements ILKContactActivityAttachmentViewModel.LKContactActivityAttachmentModel


    ''' <summary>
    ''' Uses the label from UserGetLabelDsc when it returns True; otherwise the language string for
    ''' the key, with the English text as default. Every _Label property follows this pattern.
    ''' </summary>
    Public ReadOnly Property ContactActivityAttachment_Label As String
        Get
            Dim item As String = ""
            If UserGetLabelDsc("ContactActivityAttachment", item) = False Then
                item = Language.GetLanguageString("ContactActivityAttachment", "Contact Activity Attachment")
            End If
            Return item
        End Get
    End Property
    ''' <summary>
    ''' Maps the visibility lookup for this key to a Boolean; any enum value not listed falls
    ''' through to False.
    ''' </summary>
    Public ReadOnly Property ContactActivityAttachment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityAttachment")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_HIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_VISIBLE
                    Return True
                ' For this field, USER_OVERRIDE always shows it, unlike AttachmentName,
                ' Disposition and AttachmentType, which also need a non-empty value.
                Case TortenixCoreEnums.CheckVisibilityEnum.USER_OVERRIDE
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AttachmentName As String Implements ILKContactActivityAttachmentViewModel.AttachmentName
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKContactActivityAttachmentModel Is Nothing Then
                Return "(AttachmentName Value)"
            End If
            Return LKContactActivityAttachmentModel.AttachmentName
        End Get
    End Property
    Public ReadOnly Property AttachmentName_Label As String
        Get
            Dim item As String = ""
            If UserGetLabelDsc("AttachmentName", item) = False Then
                item = Language.GetLanguageString("AttachmentName", "Attachment Name")
            End If
            Return item
        End Get
    End Property
    Public ReadOnly Property AttachmentName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AttachmentName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_HIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USER_OVERRIDE
                    ' In VB a Nothing string compares equal to "", so both a missing and an empty
                    ' name hide the field. In design mode the placeholder text is non-empty, so
                    ' the field shows.
                    If AttachmentName = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Attachment As Byte() Implements ILKContactActivityAttachmentViewModel.Attachment
        Get
            ' The bytes come straight from the model, with no copy made here; callers get Nothing
            ' in design mode or when no model is set.
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKContactActivityAttachmentModel Is Nothing Then
                Return Nothing
            End If
            Return LKContactActivityAttachmentModel.Attachment
        End Get
    End Property
    Public ReadOnly Property Attachment_Label As String
        Get
            Dim item As String = ""
            If UserGetLabelDsc("Attachment", item) = False Then
                item = Language.GetLanguageString("Attachment", "Attachment")
            End If
            Return item
        End Get
    End Property
    Public ReadOnly Property Attachment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Attachment")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_HIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USER_OVERRIDE
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactActivity As System.Guid Implements ILKContactActivityAttachmentViewModel.ContactActivity
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKContactActivityAttachmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKContactActivityAttachmentModel.ContactActivity
        End Get
    End Property
    Public ReadOnly Property ContactActivity_Label As String
        Get
            Dim item As String = ""
            If UserGetLabelDsc("ContactActivity", item) = False Then
                item = Language.GetLanguageString("ContactActivity", "Contact Activity")
            End If
            Return item
        End Get
    End Property
    Public ReadOnly Property ContactActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_HIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USER_OVERRIDE
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Disposition As String Implements ILKContactActivityAttachmentViewModel.Disposition
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKContactActivityAttachmentModel Is Nothing Then
                ' The design-mode value is one of the codes Disposition_Formatted recognises, so
                ' the designer shows "Attachment" rather than a blank.
                Return "A"
            End If
            Return LKContactActivityAttachmentModel.Disposition
        End Get
    End Property
    ''' <summary>
    ''' Turns the single-letter code into display text unless UserGetFormattedValue supplies its
    ''' own. Examples: "A" gives "Attachment", "I" gives "Inline", and "X", "" or Nothing give "".
    ''' </summary>
    Public ReadOnly Property Disposition_Formatted As String
        Get
            Dim item As String = ""
            ' The fallback mapping below runs only when the user lookup returns False; a True
            ' result keeps whatever it wrote into item.
            If UserGetFormattedValue("Disposition", item) = False Then
                If Disposition Is Nothing Then
                    item = ""
                Else
                    ' The match is case-sensitive under the default Option Compare Binary, so "a"
                    ' gives "" and not "Attachment".
                    Select Case Disposition
                        Case "A"
                            item = "Attachment"
                        Case "I"
                            item = "Inline"
                        Case Else
                            item = ""
                    End Select
                End If

            End If

            Return item
        End Get
    End Property
    Public ReadOnly Property Disposition_Label As String
        Get
            Dim item As String = ""
            If UserGetLabelDsc("Disposition", item) = False Then
                item = Language.GetLanguageString("Disposition", "Disposition")
            End If
            Return item
        End Get
    End Property
    Public ReadOnly Property Disposition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disposition")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_HIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USER_OVERRIDE
                    ' Nothing also hides the field here, because the "" comparison treats it as
                    ' empty.
                    If Disposition = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AttachmentType As String Implements ILKContactActivityAttachmentViewModel.AttachmentType
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKContactActivityAttachmentModel Is Nothing Then
                Return "(AttachmentType Value)"
            End If
            Return LKContactActivityAttachmentModel.AttachmentType
        End Get
    End Property
    Public ReadOnly Property AttachmentType_Label As String
        Get
            Dim item As String = ""
            If UserGetLabelDsc("AttachmentType", item) = False Then
                item = Language.GetLanguageString("AttachmentType", "Attachment Type")
            End If
            Return item
        End Get
    End Property
    Public ReadOnly Property AttachmentType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AttachmentType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_HIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ALWAYS_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USER_OVERRIDE
                    ' With a model whose AttachmentType is Nothing or "", USER_OVERRIDE hides the
                    ' field, while ALWAYS_VISIBLE still shows it.
                    If AttachmentType = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The abbreviation comes from GetAbbrv if it is non-empty; otherwise it is derived from
    ''' DisplayName, which may itself fall back to AttachmentName. So with no overrides, an
    ''' attachment named "Quarterly Report" is abbreviated from that name.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim item As String = GetAbbrv()
            If item = "" Then item = CoreFunctions.GetAbbreviation(DisplayName)
            Return item
        End Get
    End Property
    ''' <summary>
    ''' Falls back to AttachmentName when GetDisplayName returns ""; in design mode this yields
    ''' "(AttachmentName Value)".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim item As String = GetDisplayName()
            If item = "" Then item = AttachmentName
            Return item
        End Get
    End Property

    ''' <summary>
    ''' Loads the record with the given ID through a new proxy and returns a reply context
    ''' describing the outcome. The second lookup argument is always passed as False.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy As New ContactActivityAttachmentProxy
        Dim results = Await proxy.ContactActivityAttachmentLookupItemAsync(ID, False)
        ' On failure the proxy's own reply is passed back and the current model is left untouched,
        ' so previously loaded values stay visible.
        If results.Success = False Then Return results.ToServerReplyContext
        ' The model is replaced only after a successful lookup. A default ServerReplyContext is
        ' then returned to signal success.
        LKContactActivityAttachmentModel = results.Model
        Return New ServerReplyContext
    End Function
#End Region

End Class
