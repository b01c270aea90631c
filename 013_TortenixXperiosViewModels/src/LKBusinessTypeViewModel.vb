' Wraps one business type lookup record so a view can bind to it. Each value property reads from
' the model held in the base class's LKBaseModel. When running in design mode, or when no model is
' set, each value property returns a fixed sample value instead. Matching _Label, _Visible and
' _Formatted properties first consult user overrides by field key and otherwise use built-in
' defaults. EnsureItemLoadedAsync fetches the model through BusinessTypeProxy only when none is
' held yet.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
'''   <para>
''' LK Business type represents a business type category and name</para>
''' </summary>
Public Class LKBusinessTypeViewModel
    Inherits LKBaseViewModel
    Implements ILKBusinessTypeViewModel


    ''' <summary>
    ''' Nothing is initialised here; the owning collection supplies the model and ParentCollection
    ''' afterwards through an object initializer.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' The model is stored in the base class's LKBaseModel slot, so ID, BusinessTypeDsc,
    ''' BusinessTypeCategory and Archive all read from whatever is assigned here. Only this
    ''' property's own change notification is raised, so bindings to those derived values are not
    ''' told to refresh by the setter.
    ''' </summary>
    Public Property LKBusinessTypeModel As LKBusinessTypeModel Implements ILKBusinessTypeViewModel.LKBusinessTypeModel
        Get
            Return LKBaseModel
        End Get
        Set
            LKBaseModel = Value
            RaisePropertyChanged("LKBusinessTypeModel")
        End Set
    End Property

    ''' <summary>
    ''' Design mode and a missing model both return the same constant ID rather than throwing, which
    ''' lets designers and unloaded items bind without a null check.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If IsDesignMode OrElse LKBusinessTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKBusinessTypeModel.ID
        End Get
    End Property
#Region "Labels, Visibilities and Formatted Text"


    Public ReadOnly Property BusinessType_Label As String
        Get

            Dim label As String = ""
            ' A label set through UserGetLabelDsc for the "BusinessType" key wins; only when that
            ' call reports False is the language string looked up, with "Business Type" as its
            ' fallback text.
            If UserGetLabelDsc("BusinessType", label) = False Then label = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            Return label
        End Get
    End Property

    Public ReadOnly Property BusinessType_Visible As Boolean

        Get
            ' The field is shown for both Show and Notspecified; only Hide, or an enum value none
            ' of these cases handles, yields False.
            Select Case UserCodeCheckVisibility("BusinessType")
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

    Public ReadOnly Property BusinessTypeDsc As String Implements ILKBusinessTypeViewModel.BusinessTypeDsc
        Get
            ' Design mode returns a literal sample text so the layout can be previewed without
            ' data.
            If IsDesignMode OrElse LKBusinessTypeModel Is Nothing Then Return "(BusinessTypeDsc Value)" Else Return LKBusinessTypeModel.BusinessTypeDsc
        End Get
    End Property

    Public ReadOnly Property BusinessTypeDsc_Label As String
        Get

            Dim label As String = ""
            If UserGetLabelDsc("BusinessTypeDsc", label) = False Then label = XperiosLanguage.GetLanguageString("BusinessTypeDsc", "Business Type")
            Return label
        End Get
    End Property

    Public ReadOnly Property BusinessTypeDsc_Visible As Boolean

        Get
            ' An explicit Show or Hide from the user setting decides outright; only when nothing
            ' is specified does the content decide.
            Select Case UserCodeCheckVisibility("BusinessTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Default behaviour
                    If BusinessTypeDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property BusinessTypeCategory As Integer Implements ILKBusinessTypeViewModel.BusinessTypeCategory
        Get
            ' The design-mode value 1 makes BusinessTypeCategory_Formatted show "School" in the
            ' designer.
            If IsDesignMode OrElse LKBusinessTypeModel Is Nothing Then Return 1 Else Return LKBusinessTypeModel.BusinessTypeCategory
        End Get
    End Property

    Public ReadOnly Property BusinessTypeCategory_Formatted As String
        Get

            Dim value As String = ""
            ' A formatted value supplied through UserGetFormattedValue replaces the built-in names
            ' below.
            If UserGetFormattedValue("BusinessTypeCategory", value) = True Then Return value

            ' Categories 1 to 9 map to fixed English names; for example, category 7 gives "Club".
            ' Any other number, such as 0 or 10, falls through and yields "".
            Select Case BusinessTypeCategory
                Case 1 'school
                    Return "School"
                Case 2 'Charity
                    Return "Charity"
                Case 3 'Business
                    Return "Business"
                Case 4 'College
                    Return "College"
                Case 5 'Conservatoire
                    Return "Conservatoire"
                Case 6 'Choir
                    Return "Choir"
                Case 7 'Club
                    Return "Club"
                Case 8 'Group
                    Return "Group"
                Case 9 'Orchestra
                    Return "Orchestra"

            End Select

            Return ""
        End Get
    End Property

    Public ReadOnly Property BusinessTypeCategory_Label As String
        Get

            Dim label As String = ""
            ' The label key here is "BusinessTypeCategory", distinct from the per-option keys used
            ' by the visibility properties below.
            If UserGetLabelDsc("BusinessTypeCategory", label) = False Then label = XperiosLanguage.GetLanguageString("BusinessTypeCategory", "Business Type Category")
            Return label
        End Get
    End Property

    Public ReadOnly Property BusinessTypeCategory_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("BusinessTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Default behaviour
                    If BusinessTypeCategory = 0 Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property BusinessTypeCategory_School_Visible As Boolean

        Get
            ' Each category option has its own visibility key, "BusinessTypeCategory_" followed by
            ' the option name. Unlike the category field itself, it stays visible by default
            ' whatever the current category is.
            Select Case UserCodeCheckVisibility("BusinessTypeCategory_School")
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

    Public ReadOnly Property BusinessTypeCategory_Charity_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("BusinessTypeCategory_Charity")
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

    Public ReadOnly Property BusinessTypeCategory_Business_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("BusinessTypeCategory_Business")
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

    Public ReadOnly Property BusinessTypeCategory_College_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("BusinessTypeCategory_College")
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

    Public ReadOnly Property BusinessTypeCategory_Conservatoire_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("BusinessTypeCategory_Conservatoire")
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

    Public ReadOnly Property BusinessTypeCategory_Choir_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("BusinessTypeCategory_Choir")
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

    Public ReadOnly Property BusinessTypeCategory_Club_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("BusinessTypeCategory_Club")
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

    Public ReadOnly Property BusinessTypeCategory_Group_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("BusinessTypeCategory_Group")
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

    Public ReadOnly Property BusinessTypeCategory_Orchestra_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("BusinessTypeCategory_Orchestra")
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
#End Region

    Public Overrides ReadOnly Property Archive As Boolean
        Get

            ' Archived items are what the collection drops from filtered lists unless
            ' IncludeArchive is set; design mode and a missing model both count as not archived.
            If IsDesignMode OrElse LKBusinessTypeModel Is Nothing Then Return False Else Return LKBusinessTypeModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Archive", label) = False Then label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return label
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean

        Get
            ' Archive visibility ignores the value itself; it is shown unless the user setting
            ' says Hide.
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

#Region "CodeSafe Methods"

    Public Overrides ReadOnly Property DisplayName As String
        Get

            ' GetDisplayName comes from the base class; when it returns "", the business type
            ' description is used instead, so a loaded item always has some text to show.
            Dim value As String = GetDisplayName()
            If value = "" Then value = BusinessTypeDsc
            Return value
        End Get
    End Property


#End Region

    ''' <summary>
    ''' The ID argument is used only when no model is held yet; an item that already has a model
    ''' returns success straight away, even if a different ID is passed.
    ''' </summary>
    Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        If LKBusinessTypeModel Is Nothing Then
            Dim routingProxy As New BusinessTypeProxy
            Dim reply = Await routingProxy.BusinessTypeLookupItemAsync(ID)
            ' On failure the proxy reply is converted and returned, and the model stays Nothing,
            ' so a later call will try the lookup again.
            If reply.Success = False Then Return reply.ToServerReplyContext()
            LKBusinessTypeModel = reply.Model

        End If
        ' A freshly constructed ServerReplyContext is what signals success both after a load and
        ' when nothing needed loading.
        Return New ServerReplyContext
    End Function

End Class
