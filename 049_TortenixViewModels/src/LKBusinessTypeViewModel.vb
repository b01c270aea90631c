Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' Wraps one LKBusinessTypeModel. Each value property falls back to a fixed value in design
''' mode or when no model is set.
''' </summary>
Public Class LKBusinessTypeViewModel
    Inherits LKBaseViewModel
    Implements ILKBusinessTypeViewModel

#Region " Model properties "

    ' Looks after the model as a public property
    Public Property LKBusinessTypeModel() As LKBusinessTypeModel Implements ILKBusinessTypeViewModel.LKBusinessTypeModel

    ' An identifier
    Public Overrides ReadOnly Property ID() As Guid
        Get
            ' Useful for views only
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no model the ID is the empty Guid, the same value used in design mode.
            If LKBusinessTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Note that if you use a different ID member as the primary key, modify this as appropriate.
            Return LKBusinessTypeModel.ID
        End Get
    End Property

    ' Label references
    Public ReadOnly Property BusinessType_Label As String
        Get
            Dim Label As String = ""
            ' A user-defined label wins. When UserGetLabelDsc returns True, Label keeps
            ' whatever it holds after that call; otherwise the language string is used, with
            ' "Business Type" as its default.
            If UserGetLabelDsc("BusinessType", Label) Then
            Else
                Label = Language.GetLanguageString("BusinessType", "Business Type")
            End If
            Return Label
        End Get
    End Property
    ' Show the Property? Note use of Normal Visibility
    Public ReadOnly Property BusinessType_Visible As Boolean
        Get
            ' Normal visibility shows this field. Enum values not listed here hide it.
            Select Case UserCodeCheckVisibility("BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitlyHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitlyShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseNormalVisibility
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' Display the Property
    Public ReadOnly Property BusinessTypeDsc() As String Implements ILKBusinessTypeViewModel.BusinessTypeDsc
        Get
            ' Useful for views only
            If Bootstrapper.isDesignMode Then Return "(BusinessTypeDsc Value)"
            ' The placeholder text keeps views populated when no model is set. This value also
            ' feeds the collection's prefix filter.
            If LKBusinessTypeModel Is Nothing Then Return "(BusinessTypeDsc Value)"
            ' OK return the value
            Return LKBusinessTypeModel.BusinessTypeDsc
        End Get

    End Property

    ' Label references
    Public ReadOnly Property BusinessTypeDsc_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("BusinessTypeDsc", Label) Then
            Else
                ' This key has the same default text as BusinessType_Label, so both labels
                ' read "Business Type" unless overridden.
                Label = Language.GetLanguageString("BusinessTypeDsc", "Business Type")
            End If
            Return Label
        End Get
    End Property
    ' Show the Property? Note use of Normal Visibility
    Public ReadOnly Property BusinessTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitlyHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitlyShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseNormalVisibility
                    ' Under normal visibility an empty description hides the field. Only
                    ' ExplicitlyShow displays it when empty.
                    If Me.BusinessTypeDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' Show as Archived?
    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            ' Useful for views only
            If Bootstrapper.isDesignMode Then Return False
            ' With no model the item counts as not archived, so it passes the non-archive
            ' filter.
            If LKBusinessTypeModel Is Nothing Then Return False

            ' OK return the value
            Return LKBusinessTypeModel.Archive
        End Get

    End Property

    ' Label references
    Public ReadOnly Property Archive_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Archive", Label) Then
            Else
                Label = Language.GetLanguageString("Archive", "Archive")
            End If
            Return Label
        End Get
    End Property
    ' Show the Property? Note use of Normal Visibility
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitlyHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ExplicitlyShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseNormalVisibility
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " ILookup Interface implementation "

    ' Get Item Abbrv
    Public Overrides ReadOnly Property AbbrvDsc() As String
        Get
            ' Get the abbreviation
            Dim abv As String = GetAbbrv()
            ' if it's blank, generate it
            If abv = "" Then abv = CoreFunctions.GetAbbreviation(DisplayName)
            ' Fallback chain: stored abbreviation, then one generated from DisplayName, which
            ' itself may come from BusinessTypeDsc.
            Return abv
        End Get
    End Property

    ' Get Item(s) Description
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' The base display name takes precedence. An empty one falls back to the
            ' description, or to the placeholder when no model is set.
            Dim res As String = GetDisplayName()
            If res = "" Then res = BusinessTypeDsc
            Return res
        End Get
    End Property

#End Region

#Region " Item Item Lookup "

    ' Get a Business Type Item
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        ' Call the Business Proxy.  'It is done here because the Async method cannot be overloaded,
        ' and the proxy classes should be able to operate in a 'non-async' context, but the Async form
        ' is only applied instantiation level.
        Dim pBTP As New BusinessTypeProxy
        ' The second argument is always False here. On failure the current model stays
        ' unchanged. On success a new ServerReplyContext is returned instead of the proxy
        ' reply.
        Dim Reply As ServerLKModelReplyContext(Of LKBusinessTypeModel) = Await pBTP.BusinessTypeLookupItemAsync(ID, False)

        ' Check reply
        If Not Reply.Success Then Return Reply.ToServerReplyContext

        ' Wrap the result from the call
        Me.LKBusinessTypeModel = Reply.Model

        ' Notify success
        Return New ServerReplyContext

    End Function

#End Region

End Class
