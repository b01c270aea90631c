' Wraps one teacher-contract lookup model for display, exposing its ID, description and archive
' flag, plus a caption and a visibility flag for each of these fields. Each data property returns
' a placeholder value when the bootstrapper reports design mode or no model has been assigned, so
' bindings never read through a missing model. Captions come from UserGetLabelDsc and fall back to
' a language string. Visibility is derived from UserCodeCheckVisibility. The model is either
' assigned directly by a collection or loaded by GetItem through the teacher-contract proxy.
Imports Tortenix.Models
Imports System.Data.SqlClient
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class LKTeacherContractViewModel
    Inherits LKBaseViewModel
    Implements ILKTeacherContractViewModel

#Region "Property Variables"
#End Region

#Region "Constructor"
#End Region

#Region "User Interface Properties"
    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' A fixed placeholder GUID stands in for the ID in design mode or before a model is
            ' set.
            If Bootstrapper.isDesignMode = True OrElse LKTeacherContractModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKTeacherContractModel.ID
        End Get
    End Property
#End Region

#Region "TeacherContract Properties"
    Public Property LKTeacherContractModel As LKTeacherContractModel Implements ILKTeacherContractViewModel.LKTeacherContractModel
    Public ReadOnly Property TeacherContract_Label As String
        Get
            Dim oResourceString As String = ""
            ' When UserGetLabelDsc returns True, the text it left in oResourceString is the
            ' caption. Otherwise the caption comes from the language string keyed
            ' "TeacherContract", with "Teacher Contract" as the default text.
            If Not UserGetLabelDsc("TeacherContract", oResourceString) Then
                Return Language.GetLanguageString("TeacherContract", "Teacher Contract")
            Else
                Return oResourceString
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherContract_Visible As Boolean
        Get
            ' Both True and Required show the caption. False, or any value not listed, falls
            ' through and hides it.
            Select Case UserCodeCheckVisibility("TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Required
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "TeacherContractDsc Properties"
    Public ReadOnly Property TeacherContractDsc As String Implements ILKTeacherContractViewModel.TeacherContractDsc
        Get
            If Bootstrapper.isDesignMode = True OrElse LKTeacherContractModel Is Nothing Then Return "(TeacherContractDsc Value)" Else Return LKTeacherContractModel.TeacherContractDsc
        End Get
    End Property
    Public ReadOnly Property TeacherContractDsc_Label As String
        Get
            Dim oResourceString As String = ""
            If Not UserGetLabelDsc("TeacherContractDsc", oResourceString) Then
                Return Language.GetLanguageString("TeacherContractDsc", "Teacher Contract")
            Else
                Return oResourceString
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherContractDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherContractDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Required
                    ' Unlike the other fields, Required here shows the field only when it has
                    ' text, so an empty description hides it. In design mode the placeholder text
                    ' keeps it visible.
                    If TeacherContractDsc = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Standard Properties"
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Reports not archived when there is no model, so an unloaded item passes the
            ' collections' archive filters.
            If Bootstrapper.isDesignMode = True OrElse LKTeacherContractModel Is Nothing Then Return False Else Return LKTeacherContractModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim oResourceString As String = ""
            If Not UserGetLabelDsc("Archive", oResourceString) Then
                Return Language.GetLanguageString("Archive", "Archive")
            Else
                Return oResourceString
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Required
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim oAbbrvDsc As String
            ' The fallback runs in two steps. If the base abbreviation is empty, it is built from
            ' DisplayName, which itself falls back to TeacherContractDsc. With both base values
            ' empty, the abbreviation is whatever GetAbbreviation makes of the contract
            ' description.
            oAbbrvDsc = MyBase.AbbrvDsc
            If oAbbrvDsc = "" Then oAbbrvDsc = CoreFunctions.GetAbbreviation(Me.DisplayName)
            Return oAbbrvDsc
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim oDisplayName As String
            oDisplayName = MyBase.DisplayName
            If oDisplayName = "" Then oDisplayName = Me.TeacherContractDsc
            Return oDisplayName
        End Get
    End Property
#End Region

#Region "Data Routines"
    ''' <summary>
    ''' Fetches a single contract by ID through the proxy, passing False as the second argument. On
    ''' failure the reply is converted and returned, and the current model is left untouched. On
    ''' success the model is replaced, which changes every data property above, and a new default
    ''' ServerReplyContext is returned.
    ''' </summary>
    Public Async Function GetItem(ID As System.Guid) As Task(Of ServerReplyContext)
        Dim oContractYearProxy As New TeacherContractProxy
        Dim oServerReply = Await oContractYearProxy.TeacherContractLookupItemAsync(ID, False)
        If oServerReply.Success = False Then Return oServerReply.ToServerReplyContext
        LKTeacherContractModel = oServerReply.Model
        Return New ServerReplyContext
    End Function
#End Region

End Class
