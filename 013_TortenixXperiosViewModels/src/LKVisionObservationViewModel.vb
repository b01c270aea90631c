' Wraps one vision observation lookup model so the UI can bind to its fields, their localized
' labels and their per-field visibility. Each data getter returns a placeholder in design mode or
' when no model is assigned. This keeps bindings from reading a missing model. The model lives in
' the inherited LKBaseModel slot, and EnsureItemLoadedAsync fills it from the proxy on first
' demand. Labels and visibility come from inherited user settings, with the language table as the
' fallback.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class LKVisionObservationViewModel
    Inherits LKBaseViewModel
    Implements ILKVisionObservationViewModel

    Public Property LKVisionObservationModel As LKVisionObservationModel Implements ILKVisionObservationViewModel.LKVisionObservationModel
        Set(value As LKVisionObservationModel)
            ' Storing the model in LKBaseModel lets base-class members use the same instance. The
            ' notification lets bound views re-read every property derived from it.
            Me.LKBaseModel = value
            RaisePropertyChanged("LKVisionObservationModel")
        End Set
        Get
            Return LKBaseModel
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            If IsDesignMode OrElse LKVisionObservationModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKVisionObservationModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservation_Label() As String
        Get
            Dim mDefault As String = ""
            ' If UserGetLabelDsc reports no user label, the text comes from the language table
            ' under the same key, with the English text as the last fallback.
            If Not UserGetLabelDsc("VisionObservation", mDefault) Then mDefault = XperiosLanguage.GetLanguageString("VisionObservation", "Vision Observation")
            Return mDefault
        End Get
    End Property
    Public ReadOnly Property VisionObservation_Visible() As Boolean
        Get
            ' Hide maps to False, Show and Notspecified map to True, and any other enum value
            ' hides the field.
            Select Case UserCodeCheckVisibility("VisionObservation")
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

    Public ReadOnly Property VisionObservationDsc As String Implements ILKVisionObservationViewModel.VisionObservationDsc
        Get
            If IsDesignMode OrElse LKVisionObservationModel Is Nothing Then
                Return "(VisionObservationDsc Value)"
            Else
                Return LKVisionObservationModel.VisionObservationDsc
            End If
        End Get

    End Property

    Public ReadOnly Property VisionObservationDsc_Label() As String
        Get
            Dim mDefault As String = ""
            ' This uses a different key from VisionObservation_Label but the same fallback text,
            ' so both labels read alike unless one is customised.
            If Not UserGetLabelDsc("VisionObservationDsc", mDefault) Then mDefault = XperiosLanguage.GetLanguageString("VisionObservationDsc", "Vision Observation")
            Return mDefault
        End Get
    End Property
    Public ReadOnly Property VisionObservationDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other visibility getters, an unspecified setting hides the
                    ' description when it is empty. For example, a model with VisionObservationDsc
                    ' "" stays hidden unless the user chose Show. In design mode the placeholder
                    ' text is not empty, so the field shows.
                    If VisionObservationDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' A missing model counts as not archived, so such an item passes the collection's
            ' non-archive filter.
            If IsDesignMode OrElse LKVisionObservationModel Is Nothing Then
                Return False
            Else
                Return LKVisionObservationModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim mDefault As String = ""
            If Not UserGetLabelDsc("Archive", mDefault) Then mDefault = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return mDefault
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
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' An empty name from the base falls back to the description, so lookups show the
            ' observation text when no custom display name is set.
            Dim mReturn As String = GetDisplayName()
            If mReturn = "" Then Return Me.VisionObservationDsc
            Return mReturn
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' The fetch happens only when no model is assigned. An existing model is kept even if its
        ' ID differs from the argument.
        If LKVisionObservationModel Is Nothing Then
            Dim AReply = Await New VisionObservationProxy().VisionObservationLookupItemAsync(ID)
            ' On failure the model stays Nothing, so a later call tries the lookup again.
            If Not AReply.Success Then Return AReply.ToServerReplyContext
            LKVisionObservationModel = AReply.Model
        End If
        ' The same fresh reply is returned whether the model was already present or was just
        ' loaded, so callers cannot tell the two cases apart.
        Return New ServerReplyContext
    End Function

End Class
