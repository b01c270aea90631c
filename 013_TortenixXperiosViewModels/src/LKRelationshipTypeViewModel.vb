' Presents one relationship-type lookup record to the user interface, reading every value from the
' model held in the base class's LKBaseModel. Each exposed field comes as a trio: a value getter
' that returns a fixed placeholder in design mode or while no model is set, a _Label getter that
' prefers a user-supplied label and falls back to a language string with an English default, and a
' _Visible getter that turns the user visibility setting into a Boolean. EnsureItemLoadedAsync
' fills the model from the server on demand. The owning collection reads ID, Position, Archive and
' RelationshipTypeDsc to filter and sort.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class LKRelationshipTypeViewModel
    Inherits LKBaseViewModel
    Implements ILKRelationshipTypeViewModel


    Public Property LKRelationshipTypeModel As LKRelationshipTypeModel Implements ILKRelationshipTypeViewModel.LKRelationshipTypeModel
        Get
            ' The model is kept in the base class's LKBaseModel rather than in a field of its own,
            ' so base members and this property always see the same object.
            Return LKBaseModel
        End Get
        Set(ByVal value As LKRelationshipTypeModel)
            LKBaseModel = value
            ' Assigned by the collection when it wraps each server model, and by
            ' EnsureItemLoadedAsync after a single lookup.
            RaisePropertyChanged("LKRelationshipTypeModel")
        End Set
    End Property

    Overrides ReadOnly Property ID As System.Guid
        Get
            ' The empty Guid is returned in design mode or with no model; it is also the ID that
            ' the collection's SetSelectedAsync(-1) looks for.
            If Bootstrapper.IsDesignMode OrElse LKRelationshipTypeModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKRelationshipTypeModel.ID
        End Get
    End Property

#Region "RelationshipType"
    ReadOnly Property RelationshipType_Label() As String
        Get
            Dim myLabel As String = ""

            ' A label from UserGetLabelDsc is kept only when that call returns True; otherwise the
            ' language string for the same key is used, with the English text as its default.
            If Not UserGetLabelDsc("RelationshipType", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("RelationshipType", "Relationship Type")
            End If
            Return myLabel
        End Get
    End Property

    ReadOnly Property RelationshipType_Visible() As Boolean
        Get
            ' Hide gives False, Show and Notspecified give True, and any other enum value gives
            ' False.
            Select Case Me.UserCodeCheckVisibility("RelationshipType")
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
#Region "RelationshipTypeDsc"
    ReadOnly Property RelationshipTypeDsc As String Implements ILKRelationshipTypeViewModel.RelationshipTypeDsc
        Get
            ' In design mode or with no model the bracketed placeholder is returned, so
            ' RelationshipTypeDsc_Visible and DisplayName still have non-empty text to work with.
            If Bootstrapper.IsDesignMode OrElse LKRelationshipTypeModel Is Nothing Then Return "(RelationshipTypeDsc Value)"
            Return LKRelationshipTypeModel.RelationshipTypeDsc
        End Get
    End Property

    ReadOnly Property RelationshipTypeDsc_Label() As String
        Get
            Dim myLabel As String = ""

            If Not UserGetLabelDsc("RelationshipTypeDsc", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("RelationshipTypeDsc", "Relationship Type")
            End If
            Return myLabel
        End Get
    End Property

    ReadOnly Property RelationshipTypeDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelationshipTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit setting the field hides only when the description is empty,
                    ' e.g. a RelationshipTypeDsc of "" hides and "Mother" shows.
                    If RelationshipTypeDsc = "" Then Return False

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ReadOnly Property Position As Integer Implements ILKRelationshipTypeViewModel.Position
        Get
            ' Without a model this returns 1, which Position_Visible treats as a set position.
            If Bootstrapper.IsDesignMode OrElse LKRelationshipTypeModel Is Nothing Then Return 1
            Return LKRelationshipTypeModel.Position
        End Get
    End Property

    ReadOnly Property Position_Label() As String
        Get
            Dim myLabel As String = ""

            If Not UserGetLabelDsc("Position", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("Position", "Position")
            End If
            Return myLabel
        End Get
    End Property

    ReadOnly Property Position_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero counts as no position: Position 0 hides under Notspecified, while any
                    ' non-zero value shows.
                    If Position = 0 Then Return False

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    'ParentGuardianCarer
    ReadOnly Property ParentGuardianCarer As Boolean Implements ILKRelationshipTypeViewModel.ParentGuardianCarer
        Get
            If Bootstrapper.IsDesignMode OrElse LKRelationshipTypeModel Is Nothing Then Return False
            Return LKRelationshipTypeModel.ParentGuardianCarer
        End Get
    End Property

    ReadOnly Property ParentGuardianCarer_Label() As String
        Get
            Dim myLabel As String = ""

            If Not UserGetLabelDsc("ParentGuardianCarer", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("ParentGuardianCarer", "Parent Guardian Carer")
            End If
            Return myLabel
        End Get
    End Property

    ReadOnly Property ParentGuardianCarer_Visible() As Boolean
        Get
            ' As with RelationshipType_Visible, Notspecified shows the field even when the flag
            ' itself is False.
            Select Case Me.UserCodeCheckVisibility("ParentGuardianCarer")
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

    'Archive
    Overrides ReadOnly Property Archive As Boolean
        Get
            ' The collection's archive filters read this flag; with no model it is False, so the
            ' item counts as active.
            If Bootstrapper.IsDesignMode OrElse LKRelationshipTypeModel Is Nothing Then Return False
            Return LKRelationshipTypeModel.Archive
        End Get
    End Property

    ReadOnly Property Archive_Label() As String
        Get
            Dim myLabel As String = ""

            If Not UserGetLabelDsc("Archive", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return myLabel
        End Get
    End Property

    ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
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

    Overrides ReadOnly Property DisplayName As String
        Get
            ' An empty result from the base GetDisplayName falls back to RelationshipTypeDsc, e.g.
            ' "" becomes "Mother".
            Dim myRes As String = GetDisplayName()

            'If nothing specified... use RelationshipTypeDsc
            If myRes = "" Then myRes = RelationshipTypeDsc

            Return myRes
        End Get
    End Property

    'Method for when this LK is linked to another thing... making sure it is loaded...
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim myResult As ServerLKModelReplyContext(Of LKRelationshipTypeModel)

        ' Once a model is present no server call is made and a default reply is returned, even if
        ' the ID argument names another item.
        If Not Me.LKRelationshipTypeModel Is Nothing Then Return New ServerReplyContext

        myResult = Await New RelationshipTypeProxy().RelationshipTypeLookupItemAsync(ID)

        ' On failure the server reply is converted and returned while the model stays Nothing, so
        ' every value keeps its no-model default.
        If Not myResult.Success Then Return myResult.ToServerReplyContext

        Me.LKRelationshipTypeModel = myResult.Model

        Return New ServerReplyContext
    End Function

End Class
