Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Lookup-list view model for one user. Each user field comes as a value, a _Label and a _Visible
''' property. Values read from LKUserModel, which may be Nothing until EnsureItemLoadedAsync fills
''' it.
''' </summary>
Public Class LKUserViewModel
    Inherits LKBaseViewModel
    Implements ILKUserViewModel

#Region "Code Binded"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property LKUserModel As LKUserModel Implements ILKUserViewModel.LKUserModel
        Get
            ' The user model is stored in the base class's LKBaseModel, so base members and this
            ' property share one instance.
            Return Me.LKBaseModel
        End Get
        Set(value As LKUserModel)
            Me.LKBaseModel = value
            ' Only the LKUserModel name is raised here. Bindings to derived properties such as
            ' FirstName, the _Visible flags or DisplayName are not told about the new model by
            ' this call.
            Me.RaisePropertyChanged(NameOf(LKUserModel))
        End Set
    End Property


    ''' <summary>
    ''' Design mode and a missing model both yield the same fixed GUID, so the ID alone cannot tell
    ''' an unloaded item from a design-time one.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKUserModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKUserModel.ID
        End Get
    End Property

#Region "UserID"

    ''' <summary>Gets the Label for UserID, this either comes from the Language table or from Code Binding Defaults.</summary>
    Public ReadOnly Property UserID_Label As String
        Get
            Dim lbl As String = ""
            ' A label configured through UserGetLabelDsc wins. Only when it returns False is the
            ' language table consulted, under the field name as key, with the English text as the
            ' default. The same order holds for every _Label property below.
            If UserGetLabelDsc("UserID", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("UserID", "User ID")
            Return lbl
        End Get
    End Property

    ''' <summary>Gets if UserID is visible or not, this either comes from a configuration setup in colabo or from Code Binding checking.</summary>
    Public ReadOnly Property UserID_Visible() As Boolean
        Get
            ' Hide and Show from configuration always decide. This field also shows when nothing
            ' is configured. Any other enum value falls through to the final False.
            Select Case UserCodeCheckVisibility("UserID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            ' Reached only for a visibility value not listed above, which hides the field.
            Return False
        End Get
    End Property

#End Region

#Region "EmailSignature"

    ''' <summary>EmailSignature property, returns LKUserModel.EmailSignature</summary>
    Public ReadOnly Property EmailSignature As String Implements ILKUserViewModel.EmailSignature
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmailSignature Value)"
            ' Without a model this returns the same placeholder as in design mode, never Nothing.
            ' The Notspecified visibility check therefore shows the field before the user is
            ' loaded.
            If Me.LKUserModel Is Nothing = True Then Return "(EmailSignature Value)"
            Return Me.LKUserModel.EmailSignature
        End Get
    End Property

    ''' <summary>Gets the Label for EmailSignature, this either comes from the Language table or from Code Binding Defaults.</summary>
    Public ReadOnly Property EmailSignature_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("EmailSignature", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
            Return lbl
        End Get
    End Property

    ''' <summary>Gets if EmailSignature is visible or not, this either comes from a configuration setup in colabo or from Code Binding checking.</summary>
    Public ReadOnly Property EmailSignature_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Under Notspecified a string field shows only when it has text. VB's = treats
                ' Nothing as equal to "", so a null signature is hidden as well. With no model the
                ' placeholder text is returned, which is never empty, so the field shows.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Me.EmailSignature = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "LicenceAllocated"

    ''' <summary>LicenceAllocated property, returns LKUserModel.LicenceAllocated</summary>
    Public ReadOnly Property LicenceAllocated As Boolean Implements ILKUserViewModel.LicenceAllocated
        Get
            ' Boolean fields read False both in design mode and before a model is loaded, so an
            ' unloaded user looks unlicensed.
            If Bootstrapper.IsDesignMode Then Return False
            If Me.LKUserModel Is Nothing = True Then Return False
            Return Me.LKUserModel.LicenceAllocated
        End Get
    End Property

    ''' <summary>Gets the Label for LicenceAllocated, this either comes from the Language table or from Code Binding Defaults.</summary>
    Public ReadOnly Property LicenceAllocated_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("LicenceAllocated", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
            Return lbl
        End Get
    End Property

    ''' <summary>Gets if LicenceAllocated is visible or not, this either comes from a configuration setup in colabo or from Code Binding checking.</summary>
    Public ReadOnly Property LicenceAllocated_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Unlike the string fields, this flag shows under Notspecified whatever its value,
                ' so False is displayed and not hidden.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Theme"

    ''' <summary>Theme property, returns LKUserModel.Theme</summary>
    Public ReadOnly Property Theme As String Implements ILKUserViewModel.Theme
        Get
            If Bootstrapper.IsDesignMode Then Return "(Theme Value)"
            If Me.LKUserModel Is Nothing = True Then Return "(Theme Value)"
            Return Me.LKUserModel.Theme
        End Get
    End Property

    ''' <summary>Gets the Label for Theme, this either comes from the Language table or from Code Binding Defaults.</summary>
    Public ReadOnly Property Theme_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("Theme", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("Theme", "Theme")
            Return lbl
        End Get
    End Property

    ''' <summary>Gets if Theme is visible or not, this either comes from a configuration setup in colabo or from Code Binding checking.</summary>
    Public ReadOnly Property Theme_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Theme follows the same rule as the other string fields: under Notspecified, an
                ' empty or Nothing theme hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Me.Theme = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "WorkEmail"

    ''' <summary>WorkEmail property, returns LKUserModel.WorkEmail</summary>
    Public ReadOnly Property WorkEmail As String Implements ILKUserViewModel.WorkEmail
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            If Me.LKUserModel Is Nothing = True Then Return "(WorkEmail Value)"
            Return Me.LKUserModel.WorkEmail
        End Get
    End Property

    ''' <summary>Gets the Label for WorkEmail, this either comes from the Language table or from Code Binding Defaults.</summary>
    Public ReadOnly Property WorkEmail_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("WorkEmail", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Return lbl
        End Get
    End Property

    ''' <summary>Gets if WorkEmail is visible or not, this either comes from a configuration setup in colabo or from Code Binding checking.</summary>
    Public ReadOnly Property WorkEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Me.WorkEmail = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Email"

    ''' <summary>Email property, returns LKUserModel.Email</summary>
    Public ReadOnly Property Email As String Implements ILKUserViewModel.Email
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            If Me.LKUserModel Is Nothing = True Then Return "(Email Value)"
            Return Me.LKUserModel.Email
        End Get
    End Property

    ''' <summary>Gets the Label for Email, this either comes from the Language table or from Code Binding Defaults.</summary>
    Public ReadOnly Property Email_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("Email", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("Email", "Email")
            Return lbl
        End Get
    End Property

    ''' <summary>Gets if Email is visible or not, this either comes from a configuration setup in colabo or from Code Binding checking.</summary>
    Public ReadOnly Property Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Me.Email = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Title"

    ''' <summary>Title property, returns LKUserModel.Title</summary>
    Public ReadOnly Property Title As String Implements ILKUserViewModel.Title
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            If Me.LKUserModel Is Nothing = True Then Return "(Title Value)"
            Return Me.LKUserModel.Title
        End Get
    End Property

    ''' <summary>Gets the Label for Title, this either comes from the Language table or from Code Binding Defaults.</summary>
    Public ReadOnly Property Title_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("Title", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("Title", "Title")
            Return lbl
        End Get
    End Property

    ''' <summary>Gets if Title is visible or not, this either comes from a configuration setup in colabo or from Code Binding checking.</summary>
    Public ReadOnly Property Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Me.Title = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "FirstName"

    ''' <summary>FirstName property, returns LKUserModel.FirstName</summary>
    Public ReadOnly Property FirstName As String Implements ILKUserViewModel.FirstName
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            If Me.LKUserModel Is Nothing = True Then Return "(FirstName Value)"
            Return Me.LKUserModel.FirstName
        End Get
    End Property

    ''' <summary>Gets the Label for FirstName, this either comes from the Language table or from Code Binding Defaults.</summary>
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("FirstName", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return lbl
        End Get
    End Property

    ''' <summary>Gets if FirstName is visible or not, this either comes from a configuration setup in colabo or from Code Binding checking.</summary>
    Public ReadOnly Property FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Me.FirstName = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "LastName"

    ''' <summary>LastName property, returns LKUserModel.LastName</summary>
    Public ReadOnly Property LastName As String Implements ILKUserViewModel.LastName
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            If Me.LKUserModel Is Nothing = True Then Return "(LastName Value)"
            Return Me.LKUserModel.LastName
        End Get
    End Property

    ''' <summary>Gets the Label for LastName, this either comes from the Language table or from Code Binding Defaults.</summary>
    Public ReadOnly Property LastName_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("LastName", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return lbl
        End Get
    End Property

    ''' <summary>Gets if LastName is visible or not, this either comes from a configuration setup in colabo or from Code Binding checking.</summary>
    Public ReadOnly Property LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Me.LastName = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Mobile1"

    ''' <summary>Mobile1 property, returns LKUserModel.Mobile1</summary>
    Public ReadOnly Property Mobile1 As String Implements ILKUserViewModel.Mobile1
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            If Me.LKUserModel Is Nothing = True Then Return "(Mobile1 Value)"
            Return Me.LKUserModel.Mobile1
        End Get
    End Property

    ''' <summary>Gets the Label for Mobile1, this either comes from the Language table or from Code Binding Defaults.</summary>
    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("Mobile1", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return lbl
        End Get
    End Property

    ''' <summary>Gets if Mobile1 is visible or not, this either comes from a configuration setup in colabo or from Code Binding checking.</summary>
    Public ReadOnly Property Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Me.Mobile1 = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "ZendevioContactID"

    ''' <summary>ZendevioContactID property, returns LKUserModel.ZendevioContactID</summary>
    Public ReadOnly Property ZendevioContactID As Guid? Implements ILKUserViewModel.ZendevioContactID
        Get
            ' In design mode and with no model this returns a fixed non-null GUID. Only a loaded
            ' model can make it Nothing.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKUserModel Is Nothing = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With a model, its own value passes through, and Nothing passes through as Nothing.
            If Me.LKUserModel Is Nothing = False Then If Me.LKUserModel.ZendevioContactID IsNot Nothing Then Return Me.LKUserModel.ZendevioContactID
            Return Nothing
        End Get
    End Property

    ''' <summary>Gets the Label for ZendevioContactID, this either comes from the Language table or from Code Binding Defaults.</summary>
    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("ZendevioContactID", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return lbl
        End Get
    End Property

    ''' <summary>Gets if ZendevioContactID is visible or not, this either comes from a configuration setup in colabo or from Code Binding checking.</summary>
    Public ReadOnly Property ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Nothing hides the field under Notspecified. Without a model the getter returns a
                ' GUID rather than Nothing, so the field shows until a loaded model says
                ' otherwise.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Me.ZendevioContactID Is Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "BlockAllCommunication"

    ''' <summary>BlockAllCommunication property, returns LKUserModel.BlockAllCommunication</summary>
    Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKUserViewModel.BlockAllCommunication
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.LKUserModel Is Nothing = True Then Return False
            Return Me.LKUserModel.BlockAllCommunication
        End Get
    End Property

    ''' <summary>Gets the Label for BlockAllCommunication, this either comes from the Language table or from Code Binding Defaults.</summary>
    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("BlockAllCommunication", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return lbl
        End Get
    End Property

    ''' <summary>Gets if BlockAllCommunication is visible or not, this either comes from a configuration setup in colabo or from Code Binding checking.</summary>
    Public ReadOnly Property BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Shown under Notspecified regardless of value, like the other Boolean fields.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Archive"

    ''' <summary>
    ''' Overrides the base Archive so the list reads the user model's flag. Without a model the user
    ''' counts as not archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.LKUserModel Is Nothing = True Then Return False
            Return Me.LKUserModel.Archive
        End Get
    End Property

    ''' <summary>Gets the Label for Archive, this either comes from the Language table or from Code Binding Defaults.</summary>
    Public ReadOnly Property Archive_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("Archive", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return lbl
        End Get
    End Property

    ''' <summary>Gets if Archive is visible or not, this either comes from a configuration setup in colabo or from Code Binding checking.</summary>
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Shown under Notspecified, so archived and unarchived users both display the flag
                ' unless configuration hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Display Name"

    ''' <summary>
    ''' Prefers the joined first and last name. It falls back to the email signature only when that
    ''' join comes back empty or only spaces.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim val As String = Me.GetDisplayName
            If val.Trim() = "" Then val = Me.EmailSignature
            Return val
        End Get
    End Property

    Public Overrides Function GetAbbrv() As String
        ' Abbreviates the same joined string that GetDisplayName builds, so both follow the same
        ' name fields and placeholders.
        Return CoreFunctions.GetAbbreviation(Me.FirstName + " " + Me.LastName)
    End Function

    Public Overrides Function GetDisplayName() As String
        ' First and last names are joined with a single space, e.g. "Ann" and "Lee" give "Ann
        ' Lee". In design mode this gives "(FirstName Value) (LastName Value)".
        Return Me.FirstName + " " + Me.LastName
    End Function

#End Region

#End Region

#Region "Methods"

    ''' <summary>
    ''' Fetches only when no model is held yet. If a model is already set, the ID argument is not
    ''' used and no server call is made, even if it names another user.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If Me.LKUserModel Is Nothing Then
            ' A new UserProxy is created for each fetch. Nothing is cached here apart from the
            ' model itself.
            Dim crep As ServerLKModelReplyContext(Of LKUserModel) = Await New UserProxy().UserLookupItemAsync(ID)
            ' On failure this returns before assigning, so LKUserModel stays Nothing and a later
            ' call will try the fetch again.
            If crep.Success = False Then Return crep.ToServerReplyContext
            ' Assigning through the property, not LKBaseModel, raises the LKUserModel change
            ' notification.
            Me.LKUserModel = crep.Model
        End If
        ' Reached when the model was already present or the fetch succeeded. Both cases return a
        ' fresh context.
        Return New ServerReplyContext()
    End Function

#End Region

End Class
