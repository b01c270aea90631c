' Wraps a department lookup model for display and exposes its ID, description and archive flag,
' with fallbacks for design mode or when no model is set. Each field has a label and a visibility
' flag. A label comes from the user override in UserGetLabelDsc first, and otherwise from the
' XperiosLanguage string with a default. Visibility maps the result of UserCodeCheckVisibility.
' The model lives in the inherited LKBaseModel and can be fetched lazily by EnsureItemLoadedAsync.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKDepartmentViewModel
    Inherits LKBaseViewModel
    Implements ILKDepartmentViewModel

    Public Sub New()

    End Sub

#Region "Model"
    Public Property LKDepartmentModel As LKDepartmentModel Implements ILKDepartmentViewModel.LKDepartmentModel
        Get
            ' The model has no field of its own here; it is stored in the inherited LKBaseModel,
            ' so the getter and setter both go through that base member.
            Return Me.LKBaseModel
        End Get
        Set(value As LKDepartmentModel)
            Me.LKBaseModel = value
            RaisePropertyChanged("LKDepartmentModel")
        End Set
    End Property

#End Region

#Region "LKFields"
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode or before a model is assigned, a fixed placeholder Guid is returned,
            ' so nothing touches a missing model.
            If IsDesignMode OrElse LKDepartmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDepartmentModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property Department_Label As String
        Get
            Dim label_dsc As String = ""
            ' UserGetLabelDsc fills label_dsc by reference, and the language string is used only
            ' when it returns False. Unlike the other labels, the key here is the literal
            ' "Department" rather than a NameOf.
            If Not UserGetLabelDsc("Department", label_dsc) Then label_dsc = XperiosLanguage.GetLanguageString("Department", "Department")
            Return label_dsc
        End Get
    End Property

    Public ReadOnly Property Department_Visible As Boolean
        Get
            ' Hide gives False, while Show and Notspecified both give True; any other enum value
            ' hides the field.
            Select Case UserCodeCheckVisibility("Department")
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

    Public ReadOnly Property DepartmentDsc As String Implements ILKDepartmentViewModel.DepartmentDsc
        Get
            If IsDesignMode OrElse LKDepartmentModel Is Nothing Then
                Return "(DepartmentDsc Value)"
            Else
                Return LKDepartmentModel.DepartmentDsc
            End If
        End Get
    End Property

    Public ReadOnly Property DepartmentDsc_Label As String
        Get
            Dim label_dsc As String = ""
            If Not UserGetLabelDsc(NameOf(DepartmentDsc), label_dsc) Then label_dsc = XperiosLanguage.GetLanguageString(NameOf(DepartmentDsc), "Department")
            Return label_dsc
        End Get
    End Property

    Public ReadOnly Property DepartmentDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DepartmentDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, the description is shown only when it has text. In VB, an
                    ' empty description and a Nothing description both compare equal to "", so
                    ' both hide the field. In design mode the placeholder text keeps the field
                    ' visible.
                    If DepartmentDsc = "" Then   'Value Specific
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' This is the same design-mode and no-model guard as ID, with False as the fallback.
            If IsDesignMode OrElse LKDepartmentModel Is Nothing Then Return False
            Return LKDepartmentModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim label_dsc As String = ""
            If Not UserGetLabelDsc(NameOf(Archive), label_dsc) Then label_dsc = XperiosLanguage.GetLanguageString(NameOf(Archive), "Archive")
            Return label_dsc
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Archive))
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

#End Region

#Region "Properties"
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' If the inherited GetDisplayName returns "", the description is used instead. For
            ' example, in design mode this yields "(DepartmentDsc Value)".
            Dim strDspName As String = GetDisplayName()
            If strDspName = "" Then strDspName = DepartmentDsc
            Return strDspName
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The lookup runs only when no model is assigned yet. If one exists, an empty
    ''' ServerReplyContext is returned without checking that its ID matches the requested one.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKDepartmentModel Is Nothing Then
            Dim SERVER_REPLY = Await New DepartmentProxy().DepartmentLookupItemAsync(ID)
            ' On failure the reply is converted and returned, and the model stays Nothing, so a
            ' later call retries the lookup.
            If Not SERVER_REPLY.Success Then Return SERVER_REPLY.ToServerReplyContext
            LKDepartmentModel = SERVER_REPLY.Model
        End If

        Return New ServerReplyContext
    End Function
End Class
