' Wraps one prospectus-item-to-subject link model for binding, presenting its three GUIDs with a
' caption and a visibility flag for each field. The GUID getters read through
' LKProspectusItemSubjectModel, which keeps the model in the inherited LKBaseModel, and return a
' fixed GUID in design mode or before a model is set. Captions and visibility come from the base
' class's user customization calls, with the language table as the caption fallback. The model is
' assigned by the owning collection or lazily by EnsureItemLoadedAsync.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKProspectusItemSubjectViewModel
    Inherits LKBaseViewModel
    Implements ILKProspectusItemSubjectViewModel

#Region "Propertys"

#Region "Model"

    ''' <summary>
    ''' Storage lives in the inherited LKBaseModel, so base-class members see the same instance; the
    ''' setter raises a change notice only under this property's name, not for ID, ProspectusItem or
    ''' Subject.
    ''' </summary>
    Public Property LKProspectusItemSubjectModel As LKProspectusItemSubjectModel Implements ILKProspectusItemSubjectViewModel.LKProspectusItemSubjectModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(ByVal value As LKProspectusItemSubjectModel)
            Me.LKBaseModel = value
            Me.RaisePropertyChanged("LKProspectusItemSubjectModel")
        End Set
    End Property

#End Region

#Region "Display"

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The design-mode check comes first so designers get a value without touching the
            ' model; with no model yet, callers get the same fixed GUID instead of a null
            ' reference error.
            If Bootstrapper.IsDesignMode OrElse LKProspectusItemSubjectModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKProspectusItemSubjectModel.ID
        End Get
    End Property


    Public ReadOnly Property ProspectusItemSubject_Label As String
        Get
            Dim Label As String = ""
            ' UserGetLabelDsc fills Label by reference and returns True when a user caption
            ' exists; otherwise the language table is asked for key "ProspectusItemSubject", with
            ' "Prospectus Item Subject" as its default text.
            If (UserGetLabelDsc("ProspectusItemSubject", Label) = False) Then Label = XperiosLanguage.GetLanguageString("ProspectusItemSubject", "Prospectus Item Subject")
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property ProspectusItemSubject_Visible As Boolean
        Get
            ' Only an explicit Hide, or a value outside the three named cases, hides the field;
            ' Notspecified is treated like Show, so a field with no user setting stays visible.
            Select Case UserCodeCheckVisibility("ProspectusItemSubject")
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

    Public ReadOnly Property ProspectusItem As Guid Implements ILKProspectusItemSubjectViewModel.ProspectusItem
        Get
            If Bootstrapper.IsDesignMode OrElse LKProspectusItemSubjectModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKProspectusItemSubjectModel.ProspectusItem
        End Get
    End Property


    Public ReadOnly Property ProspectusItem_Label As String
        Get
            Dim Label As String = ""
            If (UserGetLabelDsc("ProspectusItem", Label) = False) Then Label = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem")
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

    Public ReadOnly Property Subject As Guid Implements ILKProspectusItemSubjectViewModel.Subject
        Get
            If Bootstrapper.IsDesignMode OrElse LKProspectusItemSubjectModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKProspectusItemSubjectModel.Subject
        End Get
    End Property


    Public ReadOnly Property Subject_Label As String
        Get
            Dim Label As String = ""
            If (UserGetLabelDsc("Subject", Label) = False) Then Label = XperiosLanguage.GetLanguageString("Subject", "Subject")
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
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

#End Region


#Region "Constructor"
    ''' <summary>
    ''' Leaves the model unset; callers assign LKProspectusItemSubjectModel afterwards, as the
    ''' collection does, or call EnsureItemLoadedAsync.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Load item the full object if not loaded
    ''' </summary>
    ''' <param name="ID">ID to load</param>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' The server is queried only while no model is held; once one is present the ID argument
        ' is ignored, even if it names a different item.
        If (LKProspectusItemSubjectModel Is Nothing) Then
            Dim Context As ServerLKModelReplyContext(Of LKProspectusItemSubjectModel) = Await New ProspectusItemSubjectProxy().ProspectusItemSubjectLookupItemAsync(ID)
            ' On failure the model stays Nothing and the proxy's outcome is handed back in
            ' converted form, so a later call retries the lookup.
            If (Context.Success = False) Then
                Return Context.ToServerReplyContext
            End If
            Me.LKProspectusItemSubjectModel = Context.Model
        End If
        ' Success, whether fetched now or already loaded, returns a fresh ServerReplyContext
        ' rather than the proxy's reply.
        Return New ServerReplyContext
    End Function

End Class
