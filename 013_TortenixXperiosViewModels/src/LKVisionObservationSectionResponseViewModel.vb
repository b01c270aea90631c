' Wraps one LKVisionObservationSectionResponseModel held in the base LKBaseModel slot and exposes
' its fields to bindings, each field as a value property, a _Label property and a _Visible
' property. Value getters read the model on every access. They return fixed values in design mode
' or while no model is attached, so a view can render before anything is loaded. Labels and
' visibility are resolved per field key through UserGetLabelDsc, XperiosLanguage and
' UserCodeCheckVisibility. EnsureItemLoadedAsync fetches the model through the proxy by ID when
' none has been set, which fills the slot all the other getters read.
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKVisionObservationSectionResponseViewModel
    Inherits LKBaseViewModel
    Implements ILKVisionObservationSectionResponseViewModel

    ''' <summary>
    ''' Typed view over LKBaseModel; the setter stores into the base slot and raises a notification
    ''' under this property's name only, while ID, Target and the other value getters read the model
    ''' afresh on each access.
    ''' </summary>
    Public Property LKVisionObservationSectionResponseModel As LKVisionObservationSectionResponseModel Implements ILKVisionObservationSectionResponseViewModel.LKVisionObservationSectionResponseModel
        Get
            Return LKBaseModel
        End Get
        Set(Value As LKVisionObservationSectionResponseModel)
            LKBaseModel = Value
            RaisePropertyChanged(NameOf(LKVisionObservationSectionResponseModel))
        End Set
    End Property

    ''' <summary>
    ''' In design mode or with no model attached, the all-zero Guid is returned, so callers
    ''' comparing IDs, such as the filter in the collection class, get a value instead of a null
    ''' reference.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKVisionObservationSectionResponseModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionObservationSectionResponseModel.ID
        End Get
    End Property


    Public ReadOnly Property VisionObservationSectionResponse_Label As String
        Get
            Dim label_value = ""
            ' The user-defined label for the key wins when UserGetLabelDsc reports one; otherwise
            ' the language string for the same key is taken, with the English text passed as its
            ' default. The other _Label properties follow this pattern with their own keys.
            If Not UserGetLabelDsc("VisionObservationSectionResponse", label_value) Then
                label_value = XperiosLanguage.GetLanguageString("VisionObservationSectionResponse", "Vision Observation Section Response")
            End If
            Return label_value
        End Get
    End Property

    Public ReadOnly Property VisionObservationSectionResponse_Visible As Boolean
        Get
            ' Hide maps to False, Show and Notspecified to True, and any other enum value falls to
            ' Case Else and hides the field. The _Visible properties for VisionAssignmentItem and
            ' VisionObservationSection use the same mapping.
            Select Case UserCodeCheckVisibility("VisionObservationSectionResponse")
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

    Public ReadOnly Property VisionAssignmentItem() As Guid Implements ILKVisionObservationSectionResponseViewModel.VisionAssignmentItem
        Get
            If Bootstrapper.IsDesignMode OrElse LKVisionObservationSectionResponseModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionObservationSectionResponseModel.VisionAssignmentItem
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_Label As String
        Get
            Dim label_value = ""
            If Not UserGetLabelDsc("VisionAssignmentItem", label_value) Then
                label_value = XperiosLanguage.GetLanguageString("VisionAssignmentItem", "Vision Assignment Item")
            End If
            Return label_value
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignmentItem")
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

    Public ReadOnly Property VisionObservationSection() As Guid Implements ILKVisionObservationSectionResponseViewModel.VisionObservationSection
        Get
            If Bootstrapper.IsDesignMode OrElse LKVisionObservationSectionResponseModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionObservationSectionResponseModel.VisionObservationSection
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_Label As String
        Get
            Dim label_value = ""
            If Not UserGetLabelDsc("VisionObservationSection", label_value) Then
                label_value = XperiosLanguage.GetLanguageString("VisionObservationSection", "Vision Observation Section")
            End If
            Return label_value
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSection")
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

    Public ReadOnly Property Target() As String Implements ILKVisionObservationSectionResponseViewModel.Target
        Get
            ' Design mode returns the literal "(Target Value)" so the designer shows sample text;
            ' CPD does the same with "(CPD Value)".
            If Bootstrapper.IsDesignMode OrElse LKVisionObservationSectionResponseModel Is Nothing Then Return "(Target Value)"
            Return LKVisionObservationSectionResponseModel.Target
        End Get
    End Property

    Public ReadOnly Property Target_Label As String
        Get
            Dim label_value = ""
            If Not UserGetLabelDsc("Target", label_value) Then
                label_value = XperiosLanguage.GetLanguageString("Target", "Target")
            End If
            Return label_value
        End Get
    End Property

    Public ReadOnly Property Target_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Target")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Unlike the Guid fields, with no explicit rule the field is shown only when
                ' Target is non-empty: Target = "" gives False, and in Visual Basic a Nothing
                ' string also compares equal to "", so it hides too. In design mode Target returns
                ' "(Target Value)", so the field stays visible there.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Übersteuern das die Eigenschaft befüllt ist.
                    If Target = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CPD() As String Implements ILKVisionObservationSectionResponseViewModel.CPD
        Get
            If Bootstrapper.IsDesignMode OrElse LKVisionObservationSectionResponseModel Is Nothing Then Return "(CPD Value)"
            Return LKVisionObservationSectionResponseModel.CPD
        End Get
    End Property

    Public ReadOnly Property CPD_Label As String
        Get
            Dim label_value = ""
            If Not UserGetLabelDsc("CPD", label_value) Then
                label_value = XperiosLanguage.GetLanguageString("CPD", "CPD")
            End If
            Return label_value
        End Get
    End Property

    Public ReadOnly Property CPD_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CPD")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Same rule as Target_Visible: CPD is shown only when non-empty, with Nothing
                ' counting as empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Übersteuern das die Eigenschaft befüllt ist.
                    If CPD = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Computed by the base class's GetDisplayName on each read rather than stored.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Loads only when no model is attached; an already set model is kept even if its ID differs
    ''' from the argument.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKVisionObservationSectionResponseModel Is Nothing Then
            Dim reply = Await New VisionObservationSectionResponseProxy().VisionObservationSectionResponseLookupItemAsync(ID)
            ' On a failed lookup the converted reply is returned and the model stays Nothing, so
            ' the value getters keep returning their defaults.
            If reply.Success = False Then Return reply.ToServerReplyContext()
            LKVisionObservationSectionResponseModel = reply.Model
        End If
        ' Reached both after a successful load and when a model was already present, so callers
        ' cannot tell these two cases apart from the result.
        Return New ServerReplyContext()
    End Function


End Class
