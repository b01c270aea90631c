' Wraps one activity cancel reason record for lookup display, exposing its ID, description and
' archive flag, plus a label and a visibility flag for each field. Every data getter returns a
' placeholder in design mode or while no model is attached, so bindings can be evaluated before
' anything is loaded. Label and visibility getters check user-level settings first and fall back
' to defaults. EnsureItemLoadedAsync fetches the model through the data proxy on demand, and the
' model setter's change notification lets bound views refresh.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
''' <summary>
''' ActivityCancelReason ViewModel 
''' </summary>
Public Class LKActivityCancelReasonViewModel : Inherits LKBaseViewModel : Implements ILKActivityCancelReasonViewModel
#Region "Model"
    ''' <summary>
    ''' The model is stored in the base class's LKBaseModel, so the base class and this typed
    ''' property always share one object; the setter raises a change notification for this property
    ''' name only.
    ''' </summary>
    Public Property LKActivityCancelReasonModel() As LKActivityCancelReasonModel Implements ILKActivityCancelReasonViewModel.LKActivityCancelReasonModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKActivityCancelReasonModel)
            LKBaseModel = value
            RaisePropertyChanged("LKActivityCancelReasonModel")
        End Set
    End Property
#End Region
#Region "Properties"
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode or an unattached model yields a fixed ID instead of dereferencing
            ' Nothing.
            If Bootstrapper.IsDesignMode OrElse LKActivityCancelReasonModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKActivityCancelReasonModel.ID
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReason_Label() As String
        Get
            Dim label As String = ""
            ' A user-defined label takes priority; the language string, with the English text as
            ' its default, is used only when UserGetLabelDsc returns False.
            If UserGetLabelDsc("ActivityCancelReason", label) = False Then
                label = XperiosLanguage.GetLanguageString("ActivityCancelReason", "Activity Cancel Reason")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property ActivityCancelReason_Visible() As Boolean
        Get
            ' Hide gives False, Show and Notspecified give True, and any other enum value falls
            ' through to the final False.
            Select Case UserCodeCheckVisibility("ActivityCancelReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReasonDsc() As String Implements ILKActivityCancelReasonViewModel.ActivityCancelReasonDsc
        Get
            ' In design mode this placeholder text counts as non-empty, so
            ' ActivityCancelReasonDsc_Visible shows the field in the designer.
            If Bootstrapper.IsDesignMode OrElse LKActivityCancelReasonModel Is Nothing Then Return "(ActivityCancelReasonDsc Value)"
            Return LKActivityCancelReasonModel.ActivityCancelReasonDsc
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReasonDsc_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityCancelReasonDsc", label) = False Then
                label = XperiosLanguage.GetLanguageString("ActivityCancelReasonDsc", "Activity Cancel Reason")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReasonDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityCancelReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, the field shows only when it has a description, so an
                    ' empty description hides it.
                    If ActivityCancelReasonDsc = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            ' Nothing converts to False for a Boolean, so design mode and a missing model both
            ' report the item as not archived.
            If Bootstrapper.IsDesignMode OrElse LKActivityCancelReasonModel Is Nothing Then Return Nothing
            Return LKActivityCancelReasonModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Archive", label) = False Then
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' The base display name takes priority; when it is empty, the description is used
            ' instead.
            Dim str = MyBase.GetDisplayName
            If str = "" Then str = ActivityCancelReasonDsc
            Return str
        End Get
    End Property

#End Region
#Region "Lookup Support"
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Threading.Tasks.Task(Of ServerReplyContext)

        ' Loads only when no model is attached, so an existing model is kept even if its ID
        ' differs from the argument; the parameter ID shadows the ID property here.
        If LKActivityCancelReasonModel Is Nothing Then
            Dim replyM = Await New ActivityCancelReasonProxy().ActivityCancelReasonLookupItemAsync(ID)
            If replyM.Success = True Then
                LKActivityCancelReasonModel = replyM.Model
            Else
                ' On failure the model stays Nothing and the proxy's error context is returned to
                ' the caller.
                Return replyM.ToServerReplyContext
            End If
        End If
        ' Both a successful load and an already-loaded model return a new ServerReplyContext.
        Return New ServerReplyContext
    End Function

#End Region


End Class
