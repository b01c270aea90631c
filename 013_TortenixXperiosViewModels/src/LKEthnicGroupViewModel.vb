' Presents a single ethnic-group lookup record to the UI as read-only bindable properties, where
' each field has a value, a label and a visibility flag. Values are read from the model held in
' the base class's LKBaseModel slot. When design mode is on or no model is loaded, the getters
' return fixed placeholders instead. Labels and visibility first consult user-level overrides,
' then fall back to a language string or to whether the value is empty. EnsureItemLoadedAsync
' fills the model through EthnicGroupProxy and must complete before the value properties return
' real data.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Threading.Tasks

Public Class LKEthnicGroupViewModel
    Inherits LKBaseViewModel
    Implements ILKEthnicGroupViewModel

#Region " ctor "

    ''' <summary>
    ''' Does nothing, so LKEthnicGroupModel stays Nothing until it is assigned or
    ''' EnsureItemLoadedAsync loads it.
    ''' </summary>
    Public Sub New()

    End Sub

#End Region

#Region " LKModel "


#Region " Code generated.  Do not modify "

    ''' <summary>
    ''' Reads and writes the shared LKBaseModel, so base-class members and this property always see
    ''' the same record.
    ''' </summary>
    Public Property LKEthnicGroupModel As LKEthnicGroupModel Implements ILKEthnicGroupViewModel.LKEthnicGroupModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(value As LKEthnicGroupModel)
            Me.LKBaseModel = value
            ' Only this property name is raised, so views bound to EthnicGroupDsc, Position and
            ' the other value properties get no notification from this setter.
            Me.RaisePropertyChanged("LKEthnicGroupModel")
        End Set
    End Property

#End Region


    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode or a missing model yields a fixed placeholder Guid instead of
            ' dereferencing LKEthnicGroupModel.
            If Bootstrapper.IsDesignMode OrElse Me.LKEthnicGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return LKEthnicGroupModel.ID
        End Get
    End Property

#Region " EthnicGroup "


    Public ReadOnly Property EthnicGroup_Label As String
        Get
            Dim val As String = ""
            ' UserGetLabelDsc fills val by reference when it returns True. Otherwise the language
            ' lookup supplies the text, with the English default as its second argument.
            If Me.UserGetLabelDsc("EthnicGroup", val) = True Then
                Return val
            End If
            Return XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
        End Get
    End Property

    Public ReadOnly Property EthnicGroup_Visible As Boolean
        Get
            ' Hide gives False, while Show and Notspecified give True. Any other enum value
            ' reaches the final Return False.
            Select Case Me.UserCodeCheckVisibility("EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select

            Return False
        End Get
    End Property

#End Region


#Region " EthnicGroupDsc "


    Public ReadOnly Property EthnicGroupDsc As String Implements ILKEthnicGroupViewModel.EthnicGroupDsc
        Get
            ' The placeholder text is non-empty, so in design mode EthnicGroupDsc_Visible stays
            ' True under Notspecified.
            If Bootstrapper.IsDesignMode OrElse Me.LKEthnicGroupModel Is Nothing Then
                Return "(EthnicGroupDsc Value)"
            End If

            Return LKEthnicGroupModel.EthnicGroupDsc
        End Get
    End Property

    Public ReadOnly Property EthnicGroupDsc_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("EthnicGroupDsc", val) = True Then
                Return val
            End If
            Return XperiosLanguage.GetLanguageString("EthnicGroupDsc", "Ethnic Group")
        End Get
    End Property

    Public ReadOnly Property EthnicGroupDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EthnicGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Without an override, visibility depends on content. For example, "" hides
                    ' the field and "abc" shows it.
                    If Me.EthnicGroupDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

#End Region


#Region " Archive "

    ''' <summary>
    ''' Overrides the base Archive so the flag comes from the lookup record. With no model it
    ''' reports False rather than failing.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKEthnicGroupModel Is Nothing Then
                Return False
            End If

            Return LKEthnicGroupModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("Archive", val) = True Then
                Return val
            End If
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select

            Return False
        End Get
    End Property

#End Region


#Region " Position "

    Public ReadOnly Property Position As Integer Implements ILKEthnicGroupViewModel.Position
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKEthnicGroupModel Is Nothing Then
                ' Returning 1 rather than 0 keeps Position_Visible True in design mode or when no
                ' model is loaded.
                Return 1
            End If

            Return LKEthnicGroupModel.Position
        End Get
    End Property

    Public ReadOnly Property Position_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("Position", val) = True Then
                Return val
            End If
            Return XperiosLanguage.GetLanguageString("Position", "Position")
        End Get
    End Property

    Public ReadOnly Property Position_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, a Position of 0 hides the field. For example, a loaded
                    ' record with Position 0 gives False, and one with Position 3 gives True.
                    If Me.Position = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

#End Region


#Region " CentralCodes "


    Public ReadOnly Property CentralCodes As String Implements ILKEthnicGroupViewModel.CentralCodes
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKEthnicGroupModel Is Nothing Then
                Return "(CentralCodes Value)"
            End If

            Return LKEthnicGroupModel.CentralCodes
        End Get
    End Property

    Public ReadOnly Property CentralCodes_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("CentralCodes", val) = True Then
                Return val
            End If
            Return XperiosLanguage.GetLanguageString("CentralCodes", "Central Codes")
        End Get
    End Property

    Public ReadOnly Property CentralCodes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CentralCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as EthnicGroupDsc: an empty CentralCodes string hides the field
                    ' unless an override says Show.
                    If Me.CentralCodes = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

#End Region


#Region " SelfIdentify "

    Public ReadOnly Property SelfIdentify As Boolean Implements ILKEthnicGroupViewModel.SelfIdentify
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKEthnicGroupModel Is Nothing Then
                Return False
            End If

            ' The flag is passed straight through from the model, and SelfIdentify_Visible does
            ' not look at it.
            Return LKEthnicGroupModel.SelfIdentify
        End Get
    End Property

    Public ReadOnly Property SelfIdentify_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("SelfIdentify", val) = True Then
                Return val
            End If
            Return XperiosLanguage.GetLanguageString("SelfIdentify", "Self Identify")
        End Get
    End Property

    Public ReadOnly Property SelfIdentify_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select

            Return False
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Any non-empty name from the base GetDisplayName wins. When it is "", the description
            ' is used instead, which is "(EthnicGroupDsc Value)" when no model is loaded.
            Dim dn = Me.GetDisplayName()
            If dn = "" Then dn = EthnicGroupDsc
            Return dn
        End Get
    End Property


    ''' <summary>
    ''' Loads the record for ID only when no model is present. A model that is already set is kept
    ''' even if its ID differs from the argument.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        ' A new, empty ServerReplyContext is the success result, both here and after a fresh load.
        If Me.LKEthnicGroupModel IsNot Nothing Then Return New ServerReplyContext

        Dim ep As New EthnicGroupProxy
        Dim r = Await ep.EthnicGroupLookupItemAsync(ID)
        ' On failure the proxy reply is converted and returned, and LKEthnicGroupModel stays
        ' Nothing, so the value getters keep returning placeholders.
        If r.Success = False Then Return r.ToServerReplyContext

        ' Assigning through the property stores into LKBaseModel and raises the LKEthnicGroupModel
        ' change notification.
        Me.LKEthnicGroupModel = r.Model

        Return New ServerReplyContext
    End Function

#End Region

End Class
