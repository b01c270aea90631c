' Wraps one relationship-type lookup model for data binding, where each field has a value read
' from the model, a display label and a visibility flag. The value getters return fixed defaults
' in design mode or while no model is assigned, and read the model otherwise. Labels come from
' UserGetLabelDsc first and fall back to Language.GetLanguageString with an English default text.
' The visibility getters turn the result of UserCodeCheckVisibility into a Boolean, and only the
' description and position also look at their current value. GetItem loads the model through
' RelationshipTypeProxy, while the collection class assigns LKRelationshipTypeModel directly.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels

Public Class LKRelationshipTypeViewModel
    Inherits LKBaseViewModel
    Implements ILKRelationshipTypeViewModel

#Region "LKRelationshipType"

    ''' <summary>
    ''' Every value property reads this model. While it is Nothing each getter returns its fixed
    ''' default, so real data appears only after GetItem or the owning collection assigns it.
    ''' </summary>
    Public Property LKRelationshipTypeModel As LKRelationshipTypeModel Implements ILKRelationshipTypeViewModel.LKRelationshipTypeModel

#Region "ID"

    Public Overrides ReadOnly Property ID As Guid Implements ILKRelationshipTypeViewModel.ID
        Get
            ' Design mode and a missing model share one guard, so a designer or an empty view
            ' model can render without a null reference. The same guard is repeated in each value
            ' property below.
            If isDesignMode OrElse LKRelationshipTypeModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKRelationshipTypeModel.ID
        End Get
    End Property


#End Region

#Region "RelationshipType (string 50 )"
    Public ReadOnly Property RelationshipType_Label As String
        Get
            Dim sLabel = ""
            ' UserGetLabelDsc fills sLabel by reference and returns False when it supplies no
            ' label. Only then is the localized string looked up, and the second argument serves
            ' as the default text.
            If UserGetLabelDsc("RelationshipType", sLabel) = False Then
                sLabel = Language.GetLanguageString("RelationshipType", "Relationship Type")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property RelationshipType_Visible As Boolean
        Get
            ' For this Boolean-free text field, VisibleOnNotNullValue counts as visible without
            ' checking any value. VisibleOnNotReadOnlyNotNullValue and any unlisted result fall
            ' through to the final Return False.
            Select Case UserCodeCheckVisibility("RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnNotNullValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnNotReadOnlyNotNullValue

                Case Else

            End Select
            'Return default value
            Return False
        End Get
    End Property

#End Region


#Region "RelationshipTypeDsc (string 50 )"

    Public ReadOnly Property RelationshipTypeDsc As String Implements ILKRelationshipTypeViewModel.RelationshipTypeDsc
        Get
            If isDesignMode OrElse LKRelationshipTypeModel Is Nothing Then
                ' A fixed sample text appears in design mode and without a model. Because it is
                ' non-empty, RelationshipTypeDsc_Visible treats the field as filled in that state.
                Return "(RelationshipTypeDsc Value)"
            End If
            Return LKRelationshipTypeModel.RelationshipTypeDsc
        End Get
    End Property

    Public ReadOnly Property RelationshipTypeDsc_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("RelationshipTypeDsc", sLabel) = False Then
                sLabel = Language.GetLanguageString("RelationshipTypeDsc", "Relationship Type")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property RelationshipTypeDsc_Visible As Boolean
        Get
            ' Only VisibleOnNotNullValue depends on the value. Other results either return
            ' directly or fall through to the default False.
            Select Case UserCodeCheckVisibility("RelationshipTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnNotNullValue
                    ' A VB string comparison treats Nothing as equal to "", so both a null and an
                    ' empty description hide the field.
                    If RelationshipTypeDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnNotReadOnlyNotNullValue

                Case Else

            End Select
            'Return default value
            Return False
        End Get
    End Property

#End Region


#Region "Archive (bool 40 )"

    ''' <summary>
    ''' Overrides the base Archive, which the collection uses to drop archived items from its
    ''' filtered list unless IncludeArchive is set.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If isDesignMode OrElse LKRelationshipTypeModel Is Nothing Then
                Return False
            End If
            Return LKRelationshipTypeModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("Archive", sLabel) = False Then
                sLabel = Language.GetLanguageString("Archive", "Archive")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' Archive is a Boolean that always has a value, so VisibleOnNotNullValue shows it
            ' whether it is True or False.
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnNotNullValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnNotReadOnlyNotNullValue

                Case Else

            End Select
            'Return default value
            Return False
        End Get
    End Property

#End Region

#Region "Position (int 40 )"

    Public ReadOnly Property Position As Integer Implements ILKRelationshipTypeViewModel.Position
        Get
            If isDesignMode OrElse LKRelationshipTypeModel Is Nothing Then
                ' Without a model Position is 1, so under VisibleOnNotNullValue the field still
                ' counts as having a value.
                Return 1
            End If
            Return LKRelationshipTypeModel.Position
        End Get
    End Property

    Public ReadOnly Property Position_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("Position", sLabel) = False Then
                sLabel = Language.GetLanguageString("Position", "Position")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnNotNullValue
                    ' Zero counts as an empty value here. A stored Position of 0 hides the field,
                    ' while 1 or any other nonzero number shows it.
                    If Position = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnNotReadOnlyNotNullValue

                Case Else

            End Select
            'Return default value
            Return False
        End Get
    End Property

#End Region

#Region "ParentGuardianCarer (bool 40 )"

    ''' <summary>
    ''' Read straight from the model, and False when there is no model or in design mode.
    ''' </summary>
    Public ReadOnly Property ParentGuardianCarer As Boolean Implements ILKRelationshipTypeViewModel.ParentGuardianCarer
        Get
            If isDesignMode OrElse LKRelationshipTypeModel Is Nothing Then
                Return False
            End If
            Return LKRelationshipTypeModel.ParentGuardianCarer
        End Get
    End Property

    Public ReadOnly Property ParentGuardianCarer_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("ParentGuardianCarer", sLabel) = False Then
                sLabel = Language.GetLanguageString("ParentGuardianCarer", "Parent Guardian Carer")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ParentGuardianCarer_Visible As Boolean
        Get
            ' Like Archive, this Boolean is shown under VisibleOnNotNullValue regardless of its
            ' value.
            Select Case UserCodeCheckVisibility("ParentGuardianCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnNotNullValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnNotReadOnlyNotNullValue

                Case Else

            End Select
            'Return default value
            Return False
        End Get
    End Property

#End Region

#Region "IncludeInCorrespondence (bool 40 )"

    ''' <summary>
    ''' Read straight from the model, and False when there is no model or in design mode.
    ''' </summary>
    Public ReadOnly Property IncludeInCorrespondence As Boolean Implements ILKRelationshipTypeViewModel.IncludeInCorrespondence
        Get
            If isDesignMode OrElse LKRelationshipTypeModel Is Nothing Then
                Return False
            End If
            Return LKRelationshipTypeModel.IncludeInCorrespondence
        End Get
    End Property

    Public ReadOnly Property IncludeInCorrespondence_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("IncludeInCorrespondence", sLabel) = False Then
                sLabel = Language.GetLanguageString("IncludeInCorrespondence", "Include In Correspondence")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property IncludeInCorrespondence_Visible As Boolean
        Get
            ' Follows the same mapping as the other Boolean fields, so only NotVisible,
            ' VisibleOnNotReadOnlyNotNullValue and unlisted results hide it.
            Select Case UserCodeCheckVisibility("IncludeInCorrespondence")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnNotNullValue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnNotReadOnlyNotNullValue

                Case Else

            End Select
            'Return default value
            Return False
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The result of GetAbbrv wins when it is non-empty. Otherwise the abbreviation is computed
    ''' from DisplayName, which can in turn come from RelationshipTypeDsc.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim sDsc As String = GetAbbrv()
            If sDsc = "" Then
                sDsc = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return sDsc
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the description when GetDisplayName yields an empty string. For example, with
    ''' no custom name and a description of "Sibling", DisplayName is "Sibling".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim sDsc As String = GetDisplayName()
            If sDsc = "" Then
                sDsc = RelationshipTypeDsc
            End If
            Return sDsc
        End Get
    End Property
#End Region

#Region "GetDataMethods"
    ''' <summary>
    ''' Fetches one item by ID through a new proxy. On failure the reply is converted and returned,
    ''' and the current model stays as it was. On success the model is replaced and an empty
    ''' ServerReplyContext is returned.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As System.Guid) As Task(Of ServerReplyContext)
        Dim proxy As New RelationshipTypeProxy
        Dim ServerReply As ServerLKModelReplyContext(Of LKRelationshipTypeModel)
        ServerReply = Await proxy.RelationshipTypeLookupItemAsync(ID, False)
        If ServerReply.Success = False Then
            Return ServerReply.ToServerReplyContext
        Else
            LKRelationshipTypeModel = ServerReply.Model
            Return New ServerReplyContext()
        End If
    End Function
#End Region

End Class
