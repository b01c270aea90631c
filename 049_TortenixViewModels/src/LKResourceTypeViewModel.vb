' Wraps one resource type record for display in a lookup, reading each field from the model and
' returning fixed values in design mode or while no model is loaded. Each field also has a label
' property and a visibility property. The label comes from a user label, or else a text entry with
' an English default. Visibility comes from the user's visibility setting for that field.
' DisplayName and AbbrvDsc chain fallbacks that end at the description. GetItem loads the model
' through the data proxy, after which every read-through property reflects it.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels

Public Class LKResourceTypeViewModel
    Inherits LKBaseViewModel
    Implements ILKResourceTypeViewModel

    ''' <summary>
    ''' Every read-through property checks this for Nothing, so it may stay unset until GetItem or
    ''' the owning collection assigns it.
    ''' </summary>
    Public Property LKResourceTypeModel As LKResourceTypeModel Implements ILKResourceTypeViewModel.LKResourceTypeModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested first, so a designer gets the fixed Guid even when a model has
            ' been assigned.
            If Bootstrapper.isDesignMode OrElse LKResourceTypeModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKResourceTypeModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceType_Label As String
        Get
            Dim oAns As String = ""
            ' The label key matches the field name; when UserGetLabelDsc returns False,
            ' GetTextString supplies the text with "Resource Type" as its default.
            If Not UserGetLabelDsc("ResourceType", oAns) Then oAns = GetTextString("ResourceType", "Resource Type")
            Return oAns
        End Get
    End Property

    Public ReadOnly Property ResourceType_Visible As Boolean
        Get
            ' Read and Write both show the field and None hides it; any other result falls out of
            ' the Select and returns False, the default for a Boolean.
            Select Case UserCodeCheckVisibility("ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Read
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Write
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc As String Implements ILKResourceTypeViewModel.ResourceTypeDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceTypeModel Is Nothing Then
                ' The literal text makes the description non-empty in design mode, so
                ' ResourceTypeDsc_Visible treats it as having a value under Write access.
                Return "(ResourceTypeDsc Value)"
            Else
                Return LKResourceTypeModel.ResourceTypeDsc
            End If
        End Get

    End Property

    Public ReadOnly Property ResourceTypeDsc_Label As String
        Get
            Dim oAns As String = ""
            ' Shares the default text "Resource Type" with ResourceType_Label, so both render
            ' alike unless a user label or text entry differs.
            If Not UserGetLabelDsc("ResourceTypeDsc", oAns) Then oAns = GetTextString("ResourceTypeDsc", "Resource Type")
            Return oAns
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Read
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Write
                    ' With Write access the field shows only when a description exists: an empty
                    ' description hides it, while "Printer" shows it.
                    Return ResourceTypeDsc <> ""
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceGroup As Guid Implements ILKResourceTypeViewModel.ResourceGroup
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceTypeModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKResourceTypeModel.ResourceGroup
            End If
        End Get

    End Property

    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim oAns As String = ""
            If Not UserGetLabelDsc("ResourceGroup", oAns) Then oAns = GetTextString("ResourceGroup", "Resource Group")
            Return oAns
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Read
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Write
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Design mode or an unloaded model reads as not archived, so the collection's archive
            ' filters keep such items.
            If Bootstrapper.isDesignMode OrElse LKResourceTypeModel Is Nothing Then
                Return False
            Else
                Return LKResourceTypeModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim oAns As String = ""
            If Not UserGetLabelDsc("Archive", oAns) Then oAns = GetTextString("Archive", "Archive")
            Return oAns
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Read
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Write
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Falls back in steps: GetAbbrv first, then an abbreviation built from DisplayName,
            ' which itself falls back to ResourceTypeDsc; with nothing stored, both values come
            ' from the description.
            Dim oAns As String = GetAbbrv()
            If oAns = "" Then oAns = Core.CoreFunctions.GetAbbreviation(DisplayName)
            Return oAns
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim oAns As String = GetDisplayName()
            If oAns = "" Then oAns = ResourceTypeDsc
            Return oAns
        End Get
    End Property

    ''' <summary>
    ''' Overloads hides only a base GetItem with this same signature. On failure the proxy result is
    ''' converted and the current model is left untouched. On success the model is replaced, and an
    ''' empty ServerReplyContext is returned.
    ''' </summary>
    Public Overloads Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim oProxy As New DataProxy.ResourceTypeProxy
        Dim oResult = Await oProxy.ResourceTypeLookupItemAsync(ID, False)
        If oResult.Success = False Then
            Return oResult.ToServerReplyContext
        Else
            Me.LKResourceTypeModel = oResult.Model
            Return New Tortenix.Xperios.Core.ServerReplyContext
        End If

    End Function

End Class
