' Adds the linked teacher contact's communication-block flag to the view model, along with that
' flag's caption and visibility, a participants caption and the path for loading a single item.
' Loading enters through EnsureItemLoadedAsync or the parameterless GetItemAsync, and both reach
' the ID overload. That overload fetches the model through the proxy and stores it in ItemModel.
' It then loads linked tables and runs the after-get hook before clearing Modified. Here the
' linked-table methods complete at once with an empty reply.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


Partial Public Class ConsultationEventServiceTypeViewModel

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TeacherID_BlockAllCommunication() As Boolean
        Get
            ' Design mode and a missing teacher lookup both yield False, so bindings get a value
            ' before any contact is loaded.
            If Bootstrapper.IsDesignMode Then Return False
            Dim Contact As LKTeacherViewModel = Me.TeacherID_TeacherLK
            If Contact Is Nothing Then Return False
            Return Contact.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property TeacherID_BlockAllCommunication_Label() As String
        Get
            Dim Caption As String = ""
            ' A caption supplied by UserGetLabelDsc wins; otherwise the language string is used,
            ' with the English text as fallback.
            If UserGetLabelDsc("TeacherID_BlockAllCommunication", Caption) = False Then
                Caption = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return Caption
        End Get
    End Property

    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible() As Boolean
        Get
            ' Hide and Show are obeyed directly, Notspecified falls through to the view-mode
            ' check, and any other result hides the field.
            Select Case UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    'If your UserCheckVisibility is not implemented we will do
                    'the Default Visibility Check
                    Select Me.ViewMode
                        ' The view-mode check has no specific cases, so every mode shows the
                        ' field.
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region "Other"
        Public ReadOnly Property Participants() As String
            Get
                Return $"All pupils in {Me.ServiceType_DisplayName} Activities"
            End Get
        End Property
#End Region


    Async Function EnsureSchoolID_SchoolLKLoadedAsync() As Task
    End Function

    Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' An existing ItemModel counts as already loaded, so this returns an empty reply without
        ' calling the server.
        If Not (Me.ItemModel Is Nothing) Then Return New ServerReplyContext
        Return Await Me.GetItemAsync()
    End Function

    Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await Me.GetItemAsync(Me.ConsultationEventServiceType, IncludeDependantsMask)
    End Function

    Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    #Region "Load SingleItem"

        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, the current item is kept and an empty reply is returned.
        If Await Me.UpdateRequiredAsync() = False Then
            Return New ServerReplyContext
        End If

        ' Lookups are loaded only for a standalone item, not for one held in a parent collection.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        'Allow Preperation
        Me.BeforeGetItem()

        Dim msgout As ServerModelReplyContext(Of ConsultationEventServiceTypeModel) = Await New ConsultationEventServiceTypeProxy(Me.UseMaster, False).GetConsultationEventServiceTypeModelAsync(ID)
        ' A failed proxy call is passed straight back, leaving ItemModel and Modified as they
        ' were.
        If msgout.Success = True Then

            ' A successful call that returns no model is turned into a failure carrying a
            ' not-found error for the ID.
            If msgout.Model Is Nothing Then
                'This means there is NO data for this extract found!
                msgout.ResultInformation = ""
                msgout.Success = False
                msgout.ErrorContext = New Core.ErrorContext($"ConsultationEventServiceType with ID {ID} not found", "", "")
                Return msgout.ToServerReplyContext()
            End If

            Me.ItemModel = msgout.Model
            ' Linked tables are loaded before the after-get hook runs, so the hook sees them.
            Dim ctx As ServerReplyContext = Await Me.LoadLinkedTablesAsync()

            Dim full_data_ctx As ServerReplyContext = Await Me.AfterGetItemAsync()

            'We have loaded the item without modification
            Me.Modified = False

        End If

        Return msgout.ToServerReplyContext()
    #End Region

    End Function


    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

End Class
