' Wraps one interest-source lookup model for binding, keeping it in the base class's LKBaseModel
' slot and reading each data property from it. Placeholder values are returned in design mode or
' while no model is assigned. Each field has a label property, which prefers a user label from
' UserGetLabelDsc and otherwise uses the language table with an English default. Each field also
' has a visibility property that turns the user visibility setting into a Boolean.
' EnsureItemLoadedAsync fills the model from the data proxy on demand, so await it before reading
' values for an item not supplied by LKInterestSourceViewModelCollection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKInterestSourceViewModel
    Inherits LKBaseViewModel
    Implements ILKInterestSourceViewModel

#Region "Constructors..."

#End Region


#Region "ViewModel Properties..."
    ''' <summary>
    ''' Typed view of LKBaseModel, and the model that every data property below reads from; the
    ''' setter raises PropertyChanged only under this property's own name.
    ''' </summary>
    Public Property LKInterestSourceModel() As LKInterestSourceModel Implements ILKInterestSourceViewModel.LKInterestSourceModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKInterestSourceModel)
            LKBaseModel = value
            RaisePropertyChanged("LKInterestSourceModel")
        End Set
    End Property
#End Region


#Region "Model Properties..."
    Public Overrides ReadOnly Property ID() As Guid
        Get
            ' This design-mode or missing-model check guards every model read in this class, so a
            ' designer or a not-yet-loaded item gets a fixed value instead of a null reference.
            If Bootstrapper.IsDesignMode OrElse LKInterestSourceModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKInterestSourceModel.ID
            End If
        End Get
    End Property
    Public ReadOnly Property InterestSource_Label() As String
        Get
            Dim retDsc As String = ""

            ' When UserGetLabelDsc reports success, retDsc holds the user label; otherwise the
            ' language string for key "InterestSource" is used, with "Interest Source" as its
            ' default.
            If Not UserGetLabelDsc("InterestSource", retDsc) Then
                Return XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            Else
                Return retDsc
            End If
        End Get
    End Property
    Public ReadOnly Property InterestSource_Visible() As Boolean
        Get
            ' Hide gives False, while Show and Notspecified give True; any other enum value also
            ' hides the field.
            Select Case UserCodeCheckVisibility("InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InterestSourceDsc() As String Implements ILKInterestSourceViewModel.InterestSourceDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKInterestSourceModel Is Nothing Then
                Return "(InterestSourceDsc Value)"
            Else
                Return LKInterestSourceModel.InterestSourceDsc
            End If
        End Get
    End Property
    Public ReadOnly Property InterestSourceDsc_Label() As String
        Get
            Dim retDsc As String = ""

            If Not UserGetLabelDsc("InterestSourceDsc", retDsc) Then
                Return XperiosLanguage.GetLanguageString("InterestSourceDsc", "Interest Source")
            Else
                Return retDsc
            End If
        End Get
    End Property
    Public ReadOnly Property InterestSourceDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Unlike the other visibility properties, an unspecified setting hides this field
                ' when its description is empty; for example "" gives False and "Web" gives True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If InterestSourceDsc = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to False, so an unloaded item counts as not archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKInterestSourceModel Is Nothing Then
                Return False
            Else
                Return LKInterestSourceModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim retDsc As String = ""

            If Not UserGetLabelDsc("Archive", retDsc) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return retDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' An empty name from GetDisplayName falls back to the description; for example, with
            ' "" returned and description "Web", the result is "Web".
            Dim ret = GetDisplayName()

            If ret = "" Then
                ret = InterestSourceDsc
            End If

            Return ret
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Fetches only when no model is present; if a model is already set, ID is ignored and nothing
    ''' is reloaded.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKInterestSourceModel Is Nothing Then
            Dim proxy As New InterestSourceProxy
            Dim reply = Await proxy.InterestSourceLookupItemAsync(ID)

            If Not reply.Success Then
                ' On failure the model stays Nothing and the proxy's reply is converted and
                ' returned, so the caller sees the failure.
                Return reply.ToServerReplyContext
            End If

            ' Assigning through the property raises its change notification for bound views.
            LKInterestSourceModel = reply.Model
        End If

        ' Both the success path and the already-loaded path return a newly constructed
        ' ServerReplyContext.
        Return New ServerReplyContext
    End Function
End Class
