' A view model wraps a resource-type record that is stored in the inherited LKBaseModel slot, and
' exposes its fields to the UI. For each field it also provides a label and a visibility flag. The
' data getters return fixed placeholder values in design mode or while no model is loaded, so
' bindings never need a loaded record. Labels try a user-specific label first and otherwise fall
' back to the language dictionary. EnsureItemLoadedAsync fetches the record through the proxy on
' first use, and assigning it raises a change notification for the model property.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Public Class LKResourceTypeViewModel
    Inherits LKBaseViewModel
    Implements ILKResourceTypeViewModel


#Region "Properties"

    ''' <summary>
    ''' Typed view of the inherited LKBaseModel; both the getter and the setter go through that
    ''' shared slot, and only the name "LKResourceTypeModel" is announced on change.
    ''' </summary>
    Public Property LKResourceTypeModel() As LKResourceTypeModel Implements ILKResourceTypeViewModel.LKResourceTypeModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKResourceTypeModel)
            LKBaseModel = value
            Me.RaisePropertyChanged("LKResourceTypeModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Returns the all-zero Guid when nothing is loaded, so callers get a value instead of
            ' a null dereference.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceTypeModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKResourceTypeModel.ID
            End If
        End Get
    End Property

    'ResourceType

    Public ReadOnly Property ResourceType_Label() As String
        Get
            Dim fld As String = ""
            ' When UserGetLabelDsc returns True, it has filled fld by reference. Otherwise the
            ' dictionary is looked up by the field name, with the English text as the default.
            If UserGetLabelDsc("ResourceType", fld) = False Then
                'no user label, get the dictionary label
                fld = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return fld
        End Get
    End Property

    Public ReadOnly Property ResourceType_Visible() As Boolean
        Get
            ' Hide maps to False, while Show and Notspecified map to True; any other enum value is
            ' treated as hidden.
            Select Case UserCodeCheckVisibility("ResourceType")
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
    'ResourceTypeDsc

    Public ReadOnly Property ResourceTypeDsc As String Implements ILKResourceTypeViewModel.ResourceTypeDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceTypeModel Is Nothing Then
                Return "(ResourceTypeDsc Value)"
            Else
                Return LKResourceTypeModel.ResourceTypeDsc
            End If

        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_Label() As String
        Get
            Dim fld As String = ""
            If UserGetLabelDsc("ResourceTypeDsc", fld) = False Then
                'no user label, get the dictionary label
                fld = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return fld
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other fields, an unspecified setting hides this one when the
                    ' description is empty. In design mode the placeholder text is non-empty, so
                    ' the field shows.
                    If ResourceTypeDsc = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    'ResourceGroup

    Public ReadOnly Property ResourceGroup As Guid Implements ILKResourceTypeViewModel.ResourceGroup
        Get
            ' Like ID, an unloaded item reports the all-zero Guid as its group.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceTypeModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKResourceTypeModel.ResourceGroup
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Label() As String
        Get
            Dim fld As String = ""
            If UserGetLabelDsc("ResourceGroup", fld) = False Then
                'no user label, get the dictionary label
                fld = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return fld
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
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

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' An unloaded item is reported as not archived.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceTypeModel Is Nothing Then
                Return False
            Else
                Return LKResourceTypeModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim fld As String = ""
            If UserGetLabelDsc("Archive", fld) = False Then
                'no user label, get the dictionary label
                fld = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return fld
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

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' The base display name wins whenever it is non-empty. For example, an empty result in
            ' design mode falls back to "(ResourceTypeDsc Value)".
            Dim dspn As String = GetDisplayName()
            If dspn = "" Then dspn = Me.ResourceTypeDsc
            Return dspn
        End Get
    End Property

#End Region

#Region "LazyLoad Support"


    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' The fetch happens only when no model is held. An already loaded model is kept even if
        ' its ID differs from the ID passed in.
        If Me.LKResourceTypeModel Is Nothing Then
            Dim retval = Await New ResourceTypeProxy().ResourceTypeLookupItemAsync(ID)
            ' On failure the proxy's reply is converted and returned, and the model stays Nothing,
            ' so a later call will try again.
            If retval.Success = False Then Return retval.ToServerReplyContext
            ' Assigning through the property raises the change notification, so bound views
            ' refresh.
            Me.LKResourceTypeModel = retval.Model
        End If

        ' The same fresh reply object is returned whether the model was just fetched or was
        ' already present.
        Return New ServerReplyContext
    End Function


#End Region


End Class
