' Wraps one school-type lookup model for data binding, exposing each field as a value, a label and
' a visibility flag. Values come from LKSchoolTypeModel, and design mode or an unset model yields
' fixed placeholder values instead. Labels use UserGetLabelDsc first and fall back to a localized
' string, while visibility flags translate the result of UserCodeCheckVisibility.
' LKSchoolTypeModel is set either by the owning collection or by GetItem, which fetches a single
' record through SchoolTypeProxy.
Imports System.Linq.Expressions

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKSchoolTypeViewModel
    Inherits LKBaseViewModel
    Implements ILKSchoolTypeViewModel

    Public Sub New()
        MyBase.New()
    End Sub


    Public Property LKSchoolTypeModel As LKSchoolTypeModel Implements ILKSchoolTypeViewModel.LKSchoolTypeModel

    Public Overrides ReadOnly Property ID As Guid Implements ILKSchoolTypeViewModel.ID
        Get
            If Bootstrapper.isDesignMode OrElse LKSchoolTypeModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKSchoolTypeModel.ID
        End Get
    End Property

    Public ReadOnly Property SchoolType_Label As String
        Get
            Dim L As String = ""
            ' When UserGetLabelDsc returns True it has already filled L; otherwise the localized
            ' "SchoolType" string is used, defaulting to "School Type".
            If Not UserGetLabelDsc("SchoolType", L) Then
                L = Language.GetLanguageString("SchoolType", "School Type")
            End If
            Return L
        End Get
    End Property

    Public ReadOnly Property SchoolType_Visible As Boolean
        Get
            ' Hide gives False, while Show and ShowReadOnly give True; any other enum value falls
            ' through to the final False.
            Select Case UserCodeCheckVisibility("SchoolType")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property SchoolTypeDsc As String Implements ILKSchoolTypeViewModel.SchoolTypeDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKSchoolTypeModel Is Nothing Then Return "(SchoolTypeDsc Value)"
            Return LKSchoolTypeModel.SchoolTypeDsc
        End Get
    End Property

    Public ReadOnly Property SchoolTypeDsc_Label As String
        Get
            Dim L As String = ""
            If Not UserGetLabelDsc("SchoolTypeDsc", L) Then
                L = Language.GetLanguageString("SchoolTypeDsc", "School Type")
            End If
            Return L
        End Get
    End Property

    Public ReadOnly Property SchoolTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolTypeDsc")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
                    ' A read-only description is shown only if it has text, so ShowReadOnly with
                    ' an empty SchoolTypeDsc gives False. In design mode the placeholder text
                    ' keeps it visible.
                    If SchoolTypeDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Without a model the row counts as not archived, so the collection's archive filter
            ' keeps it.
            If Bootstrapper.isDesignMode OrElse LKSchoolTypeModel Is Nothing Then Return False
            Return LKSchoolTypeModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim L As String = ""
            If Not UserGetLabelDsc("Archive", L) Then
                L = Language.GetLanguageString("Archive", "Archive")
            End If
            Return L
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowReadOnly
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' A configured abbreviation wins; otherwise it is derived from DisplayName, which
            ' itself falls back to SchoolTypeDsc. A row with neither override is therefore
            ' abbreviated from its description.
            Dim retv As String = GetAbbrv()
            If retv = "" Then retv = Core.CoreFunctions.GetAbbreviation(DisplayName)
            Return retv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim retv As String = GetDisplayName()
            If retv = "" Then retv = SchoolTypeDsc
            Return retv
        End Get
    End Property

    Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim L As New SchoolTypeProxy
        ' On failure the proxy reply is converted and returned, and LKSchoolTypeModel keeps its
        ' previous value.
        Dim Reply As ServerLKModelReplyContext(Of LKSchoolTypeModel) = Await L.SchoolTypeLookupItemAsync(ID, False)
        If Not Reply.Success Then Return Reply.ToServerReplyContext

        LKSchoolTypeModel = Reply.Model

        ' On success a new reply context is returned rather than the proxy reply, so the caller
        ' receives no model data and reads it through LKSchoolTypeModel.
        Return New Tortenix.Xperios.Core.ServerReplyContext
    End Function
End Class
