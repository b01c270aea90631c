' Wraps a single default-image lookup model for binding, so the UI can read its fields, labels,
' visibility flags and formatted text. Every data getter reads from the model held in the base
' class's LKBaseModel, and falls back to a fixed placeholder in design mode or before a model is
' set. Labels, visibility and the type's display text are each asked of user-code hooks first
' (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue), with a built-in default used
' only when the hook gives no answer. EnsureItemLoadedAsync fills the model on demand through
' DefaultImageProxy when none is held yet.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKDefaultImageViewModel
    Inherits LKBaseViewModel
    Implements ILKDefaultImageViewModel

    ''' <summary>
    ''' Stores the model in the base class's LKBaseModel, so ID, Archive and the other getters all
    ''' read this same object. The setter raises a change notice for this property name only, not
    ''' for the dependent labels, flags or formatted values.
    ''' </summary>
    Public Property LKDefaultImageModel As LKDefaultImageModel Implements ILKDefaultImageViewModel.LKDefaultImageModel
        Set(value As LKDefaultImageModel)
            LKBaseModel = value
            RaisePropertyChanged("LKDefaultImageModel")
        End Set
        Get
            Return LKBaseModel
        End Get
    End Property


#Region " Model Property Getters/Setters "

    '====================================================================================
    '       ID	            UniqueIdentifier	
    '       CreateDate	    DateTimeOffset	    
    '       ModifyDate	    DateTimeOffset	    
    '       ModifyUserID	UniqueIdentifier	
    '       Inactive	    Boolean	    

    Public Overrides ReadOnly Property ID() As Guid
        Get
            ' Design mode and a missing model both take the placeholder path, so designers and
            ' empty bindings never dereference a null model.
            If Bootstrapper.IsDesignMode OrElse LKDefaultImageModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDefaultImageModel.ID
        End Get
    End Property

    ' Default Image
    ' String	20
    Public ReadOnly Property DefaultImage_Label As String
        Get
            Dim s As String = ""
            ' When UserGetLabelDsc returns False, the label comes from the language table keyed by
            ' the field name, with the English text as its fallback; otherwise s is returned as
            ' UserGetLabelDsc left it.
            If UserGetLabelDsc("DefaultImage", s) = False Then s = XperiosLanguage.GetLanguageString("DefaultImage", "Default Image")
            Return s
        End Get
    End Property
    Public ReadOnly Property DefaultImage_Visible As Boolean
        Get
            ' Hide gives False and Show gives True; when user code gives no choice the field is
            ' shown, and any other enum value hides it.
            Select Case UserCodeCheckVisibility("DefaultImage")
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

    ' Default Image Name
    ' String	20
    Public ReadOnly Property DefaultImageName() As String Implements ILKDefaultImageViewModel.DefaultImageName
        Get
            ' This placeholder is not empty, so in design mode DefaultImageName_Visible shows the
            ' field and DisplayName shows this text.
            If Bootstrapper.IsDesignMode OrElse LKDefaultImageModel Is Nothing Then Return "(DefaultImageName Value)"
            Return LKDefaultImageModel.DefaultImageName
        End Get
    End Property
    Public ReadOnly Property DefaultImageName_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("DefaultImageName", s) = False Then s = XperiosLanguage.GetLanguageString("DefaultImageName", "Default Image Name")
            Return s
        End Get
    End Property
    Public ReadOnly Property DefaultImageName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultImageName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user-code override, the field is shown only when a name is present;
                    ' an empty name hides it.
                    If DefaultImageName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' Default Image Type
    ' Int32	0
    Public ReadOnly Property DefaultImageType() As Integer Implements ILKDefaultImageViewModel.DefaultImageType
        Get
            ' Design mode and a missing model give 0, which also hides the field by default in
            ' DefaultImageType_Visible.
            If Bootstrapper.IsDesignMode OrElse LKDefaultImageModel Is Nothing Then Return 0
            Return LKDefaultImageModel.DefaultImageType
        End Get
    End Property
    Public ReadOnly Property DefaultImageType_Formatted() As String
        Get
            Dim str As String = ""
            ' A value from UserGetFormattedValue takes precedence; only when it returns False is
            ' the integer type mapped to fixed English text, which does not go through
            ' XperiosLanguage as the labels do.
            If UserGetFormattedValue("DefaultImageType", str) = False Then
                ' The integer is compared against the members of
                ' DefaultImageModel.DefaultImageTypeEnum; a value that matches none of the listed
                ' members gives an empty string.
                Select Case DefaultImageType
                    Case DefaultImageModel.DefaultImageTypeEnum.none
                        Return "None"
                    Case DefaultImageModel.DefaultImageTypeEnum.ActivityImage
                        Return "Activity"
                    Case DefaultImageModel.DefaultImageTypeEnum.ServiceTypeImage
                        Return "Service Type"
                    Case DefaultImageModel.DefaultImageTypeEnum.EventImage
                        Return "Event"
                    Case DefaultImageModel.DefaultImageTypeEnum.AuditionImage
                        Return "Audition"
                    Case DefaultImageModel.DefaultImageTypeEnum.ExamSessionImage
                        Return "Exam Session"
                    Case DefaultImageModel.DefaultImageTypeEnum.GroupImage
                        Return "Group"
                    Case DefaultImageModel.DefaultImageTypeEnum.ActivitySectionImage
                        Return "Activity Section"
                    Case Else
                        Return ""
                End Select
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property DefaultImageType_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("DefaultImageType", s) = False Then s = XperiosLanguage.GetLanguageString("DefaultImageType", "Default Image Type")
            Return s
        End Get
    End Property
    Public ReadOnly Property DefaultImageType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultImageType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user-code override, a type of 0 hides the field, so an unset model
                    ' or design mode shows nothing here.
                    If DefaultImageType = 0 Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each option of the type list has its own visibility key of the form "DefaultImageType_" plus
    ''' the member name, so user code can hide single choices; every option is shown by default.
    ''' </summary>
    Public ReadOnly Property DefaultImageType_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultImageType_None")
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
    Public ReadOnly Property DefaultImageType_ActivityImage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultImageType_ActivityImage")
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
    Public ReadOnly Property DefaultImageType_ServiceTypeImage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultImageType_ServiceTypeImage")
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
    Public ReadOnly Property DefaultImageType_EventImage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultImageType_EventImage")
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
    Public ReadOnly Property DefaultImageType_AuditionImage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultImageType_AuditionImage")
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
    Public ReadOnly Property DefaultImageType_ExamSessionImage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultImageType_ExamSessionImage")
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
    Public ReadOnly Property DefaultImageType_GroupImage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultImageType_GroupImage")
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
    Public ReadOnly Property DefaultImageType_ActivitySectionImage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultImageType_ActivitySectionImage")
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


    ' Archive
    ' Boolean	1
    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            ' Design mode and a missing model report the item as not archived.
            If Bootstrapper.IsDesignMode OrElse LKDefaultImageModel Is Nothing Then Return False
            Return LKDefaultImageModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Archive", s) = False Then s = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return s
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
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
            ' GetDisplayName comes from the base class; only an empty result falls back to the
            ' image name, e.g. an empty base name with DefaultImageName "Logo" gives "Logo".
            Dim s As String = GetDisplayName()

            If s = "" Then s = DefaultImageName

            Return s
        End Get
    End Property


    ''' <summary>
    ''' Fetches only when no model is held, so an already loaded model is kept and the ID argument
    ''' is then not used at all.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync(ByVal ID As System.Guid) As Task(Of ServerReplyContext)
        If Me.LKDefaultImageModel Is Nothing Then
            Dim ID_Proxy As New DefaultImageProxy
            ' The lookup goes through a fresh DefaultImageProxy for this single ID.
            Dim SR As ServerLKModelReplyContext(Of LKDefaultImageModel) = Await ID_Proxy.DefaultImageLookupItemAsync(ID)
            ' On failure the proxy's reply is converted and returned, and the model stays Nothing,
            ' so the getters keep returning their placeholders.
            If Not SR.Success Then Return SR.ToServerReplyContext
            ' Going through the property setter raises the change notice for LKDefaultImageModel.
            Me.LKDefaultImageModel = SR.Model
        End If
        ' A new ServerReplyContext is returned both after a successful fetch and when nothing
        ' needed loading.
        Return New ServerReplyContext
    End Function

#End Region

End Class
