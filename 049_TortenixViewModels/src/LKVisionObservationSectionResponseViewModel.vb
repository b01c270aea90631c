' Wraps one fetched vision observation section response record for data binding, exposing its key,
' two linked Guids and two text fields as read-only values taken from the held model. Each field
' also has a caption property and a visibility property. A caption first asks UserGetLabelDsc for
' a user-defined text and falls back to Language.GetLanguageString. A visibility flag maps the
' result of UserCodeCheckVisibility to a Boolean. The model is assigned either by the owning
' collection when it builds its list or by GetItem, which fetches one record through the data
' proxy. Until then, and always in design mode, every value getter returns a fixed literal instead
' of reading the model.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKVisionObservationSectionResponseViewModel
Inherits LKBaseViewModel
Implements ILKVisionObservationSectionResponseViewModel


#Region "Overrides:  Properties"
    ''' <summary>
    ''' Design mode and a missing model both short-circuit to the same parsed Guid literal, so bound
    ''' views never dereference a Nothing model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationSectionResponseModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionObservationSectionResponseModel.ID
        End Get
    End Property

    '************************************************ TortenixCore ************************************************'
    '*****************************************************************************************************************'
#Region "LKViewModel: TortenixCoreProperties"

    ''' <summary>
    ''' Every value getter reads this model, so replacing it changes all of them at once. GetItem
    ''' assigns it only after a successful fetch; a failed fetch leaves the previous model in place.
    ''' </summary>
    Public Property LKVisionObservationSectionResponseModel As Models.LKVisionObservationSectionResponseModel Implements ILKVisionObservationSectionResponseViewModel.LKVisionObservationSectionResponseModel
#End Region

#Region "ViewModel: Properties"
    Public ReadOnly Property VisionObservationSectionResponse_Label As String
        Get
            Dim strLabel = ""
            ' UserGetLabelDsc fills strLabel by reference and returns whether it found text. On
            ' False, the language table is queried with the same key and the literal second
            ' argument as its default, so the caption can be changed per user without code
            ' changes.
            If Not UserGetLabelDsc("VisionObservationSectionResponse", strLabel) Then
                strLabel = Language.GetLanguageString("VisionObservationSectionResponse", "Vision Observation Section Response")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationSectionResponse_Visible As Boolean
        Get
            ' None, and any value not listed, give False; Hidden and Visible both give True. The
            ' same mapping repeats for each field, so keep them aligned when adding a field.
            Select Case UserCodeCheckVisibility("VisionObservationSectionResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VisionAssignmentItem As Guid Implements ILKVisionObservationSectionResponseViewModel.VisionAssignmentItem
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationSectionResponseModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionObservationSectionResponseModel.VisionAssignmentItem
        End Get
    End Property
    Public ReadOnly Property VisionAssignmentItem_Label As String
        Get
            Dim strLabel = ""
            If Not UserGetLabelDsc("VisionAssignmentItem", strLabel) Then
                strLabel = Language.GetLanguageString("VisionAssignmentItem", "Vision Assignment Item")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property VisionAssignmentItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignmentItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VisionObservationSection As Guid Implements ILKVisionObservationSectionResponseViewModel.VisionObservationSection
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationSectionResponseModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionObservationSectionResponseModel.VisionObservationSection
        End Get
    End Property
    Public ReadOnly Property VisionObservationSection_Label As String
        Get
            Dim strLabel = ""
            If Not UserGetLabelDsc("VisionObservationSection", strLabel) Then
                strLabel = Language.GetLanguageString("VisionObservationSection", "Vision Observation Section")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property VisionObservationSection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Design mode and a missing model return the literal text, which is non-empty, so
    ''' Target_Visible can still report True when the user setting is Visible.
    ''' </summary>
    Public ReadOnly Property Target As String Implements ILKVisionObservationSectionResponseViewModel.Target
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationSectionResponseModel Is Nothing Then Return "(Target Value)"
            Return LKVisionObservationSectionResponseModel.Target
        End Get
    End Property
    Public ReadOnly Property Target_Label As String
        Get
            Dim strLabel = ""
            If Not UserGetLabelDsc("Target", strLabel) Then
                strLabel = Language.GetLanguageString("Target", "Target")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Target_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Target")
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ' Only the Visible case also checks content. In VB a Nothing string compares
                    ' equal to "", so a model with no Target hides the field too. Example: setting
                    ' Visible with Target "" gives False, but setting Hidden with the same empty
                    ' Target gives True.
                    If Target = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property CPD As String Implements ILKVisionObservationSectionResponseViewModel.CPD
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationSectionResponseModel Is Nothing Then Return "(CPD Value)"
            Return LKVisionObservationSectionResponseModel.CPD
        End Get
    End Property
    Public ReadOnly Property CPD_Label As String
        Get
            Dim strLabel = ""
            If Not UserGetLabelDsc("CPD", strLabel) Then
                strLabel = Language.GetLanguageString("CPD", "CPD")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property CPD_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CPD")
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ' Same rule as Target_Visible: under Visible, an empty or Nothing CPD hides
                    ' the field, while Hidden ignores the content.
                    If CPD = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#End Region

#Region "Overrides:  Methods"
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' When GetAbbrv yields "" or Nothing, the abbreviation is derived from DisplayName
            ' with CoreFunctions.GetAbbreviation, so it follows the display name.
            Dim strLabel = GetAbbrv()
            If strLabel = "" Then
                Return CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return strLabel
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim strLabel = GetDisplayName()
            Return strLabel
        End Get
    End Property

#End Region

#Region "LKViewModel: TortenixCoreMethods"

    ''' <summary>
    ''' Creates a new proxy per call and awaits a single-item lookup by ID, passing False as the
    ''' second argument. On failure, the proxy reply is converted and returned unchanged so the
    ''' caller sees its error. On success, the model is replaced and a freshly constructed
    ''' ServerReplyContext is returned.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy = New VisionObservationSectionResponseProxy
        Dim Reply = Await proxy.VisionObservationSectionResponseLookupItemAsync(ID, False)

        If Not Reply.Success Then Return Reply.ToServerReplyContext

        LKVisionObservationSectionResponseModel = Reply.Model

        Return New ServerReplyContext
    End Function
#End Region

End Class
