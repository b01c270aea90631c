Option Explicit On
Option Strict On

Imports Tortenix.Core
Imports Newtonsoft.Json
Imports System.Runtime.Serialization

'=====================================================================================================================
''' <summary>
''' A model representing a Vision Workflow in the application.
''' </summary>
Public Class VisionWorkflowModel
    Inherits RecordCardBaseModel

#Region "Properties"

    ''' <summary>
    ''' Unique ID identifying the current record (always set by the Business Layer).
    ''' </summary>
    <DataMember()>
    Public Property VisionWorkflow As Guid

    ''' <summary>
    ''' Line 1: Vision Workflow Dsc (field size is 50).
    ''' </summary>
    <DataMember()>
    Public Property VisionWorkflowDsc As String

    <DataMember()>
    Public Property VisionWorkflowItemModels As List(Of VisionWorkflowItemModel)

    ''' <summary>
    ''' Code to represent the record type (so it can be viewed in a list beside other record types).
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' For a new record this is an empty string until VisionWorkflowDsc is set.
            Return VisionWorkflowDsc
        End Get
    End Property

    ''' <summary>
    ''' Table name (used as SourceTable when saving an Document against a VisionWorkflow) e.g. tblVisionWorkflow.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblVisionWorkflow"
        End Get
    End Property

    ''' <summary>
    ''' Same as VisionWorkflow.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            ' This follows VisionWorkflow, so reassigning VisionWorkflow also changes the record's
            ' unique ID.
            Return VisionWorkflow
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Basic constructor to initialise class.
    ''' </summary>
    Sub New()
        ' Each new instance gets its own ID; loading a stored record must overwrite it, or the
        ' record gets a new identity.
        VisionWorkflow = Guid.NewGuid
        VisionWorkflowDsc = ""
        Archive = False
        ' The list starts empty rather than Nothing, so AddVisionWorkflowItem can add to it
        ' straight away.
        VisionWorkflowItemModels = New List(Of VisionWorkflowItemModel)
    End Sub

    ''' <summary>
    ''' Return a new VisionWorkflowItemModel, setting the VisionWorkflow and add it to the VisionWorkflowItemModel list.
    ''' </summary>
    Function AddVisionWorkflowItem() As VisionWorkflowItemModel

        Dim o As New VisionWorkflowItemModel
        ' The Guid is copied, so items added before VisionWorkflow is reassigned keep the old key
        ' and no longer match their parent.
        o.VisionWorkflow = Me.VisionWorkflow
        VisionWorkflowItemModels.Add(o)

        Return o
    End Function

End Class
