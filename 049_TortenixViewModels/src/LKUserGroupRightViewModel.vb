Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' The lookup row of one right of a user group (tblUserGroupRight): the menu command's
''' FunctionKey and the read, write and execute access the group has to it.
''' </summary>
Public Class LKUserGroupRightViewModel
    Inherits LKBaseViewModel
    Implements ILKUserGroupRightViewModel

    Public Sub New()
    End Sub

    Public Property LKUserGroupRightModel As LKUserGroupRightModel Implements ILKUserGroupRightViewModel.LKUserGroupRightModel

#Region "Properties"

    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKUserGroupRightModel Is Nothing Then Return Guid.Empty
            Return Me.LKUserGroupRightModel.ID
        End Get
    End Property

    Public ReadOnly Property UserGroup As Guid Implements ILKUserGroupRightViewModel.UserGroup
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKUserGroupRightModel Is Nothing Then Return Guid.Empty
            Return Me.LKUserGroupRightModel.UserGroup
        End Get
    End Property

    Public ReadOnly Property FunctionKey As String Implements ILKUserGroupRightViewModel.FunctionKey
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKUserGroupRightModel Is Nothing Then Return "(FunctionKey Value)"
            Return Me.LKUserGroupRightModel.FunctionKey
        End Get
    End Property

    Public ReadOnly Property ReadAccess As Boolean Implements ILKUserGroupRightViewModel.ReadAccess
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKUserGroupRightModel Is Nothing Then Return False
            Return Me.LKUserGroupRightModel.ReadAccess
        End Get
    End Property

    Public ReadOnly Property WriteAccess As Boolean Implements ILKUserGroupRightViewModel.WriteAccess
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKUserGroupRightModel Is Nothing Then Return False
            Return Me.LKUserGroupRightModel.WriteAccess
        End Get
    End Property

    Public ReadOnly Property ExecuteAccess As Boolean Implements ILKUserGroupRightViewModel.ExecuteAccess
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKUserGroupRightModel Is Nothing Then Return False
            Return Me.LKUserGroupRightModel.ExecuteAccess
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim Abbrv As String = Me.GetAbbrv
            If Abbrv = "" Then Abbrv = CoreFunctions.GetAbbreviation(Me.DisplayName)
            Return Abbrv
        End Get
    End Property

    ''' <summary>
    ''' A right is named by the menu command it grants.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Name As String = Me.GetDisplayName
            If Name = "" Then Name = FunctionKey
            Return Name
        End Get
    End Property

#End Region

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim Reply As ServerLKModelReplyContext(Of LKUserGroupRightModel) = Await New UserGroupRightProxy().UserGroupRightLookupItemAsync(ID, False)
        If Reply.Success = False Then Return Reply.ToServerReplyContext
        Me.LKUserGroupRightModel = Reply.Model
        Return New ServerReplyContext
    End Function

End Class
