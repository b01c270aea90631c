' Exposes one centre record to a bound UI as a set of fields, and each field has three properties:
' its value, a _Label text and a _Visible flag. Values are read from LKCentreModel, which is
' stored in the base class's LKBaseModel; in design mode, or before a model is set, they return
' fixed placeholders instead. Labels take a user-defined text from UserGetLabelDsc and fall back
' to a language string with an English default. Visibility comes from UserCodeCheckVisibility;
' under Notspecified, eleven fields show only when they hold a value, while CentreID and Archive
' always show. EnsureItemLoadedAsync fills the model once from CentreProxy, so callers await it
' before the values reflect stored data.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class LKCentreViewModel
    Inherits LKBaseViewModel
    Implements ILKCentreViewModel

#Region ":: CentreID   Cx"
    Public Property LKCentreModel As LKCentreModel Implements ILKCentreViewModel.LKCentreModel
        Get
            ' The model lives in the base class's LKBaseModel, so this getter casts it back. If
            ' nothing has been set, it returns Nothing, and every value getter below checks for
            ' that case. If the base holds a model of another type, the cast throws rather than
            ' returning Nothing.
            Return CType(MyBase.LKBaseModel, LKCentreModel)
        End Get
        Set(value As LKCentreModel)
            ' Storing the model in the base class is what every value property reads through, so
            ' assigning here swaps the whole record at once.
            MyBase.LKBaseModel = value
            ' Only the name LKCentreModel is raised here, and the string must match the property
            ' name exactly for bindings on it to refresh.
            Me.RaisePropertyChanged("LKCentreModel")
        End Set
    End Property
    ''' <summary>
    ''' Overrides the base ID so that it reads from the centre model. In design mode, or with no
    ''' model loaded, it returns a fixed Guid parsed from a literal rather than throwing on the
    ''' missing model.
    ''' </summary>
    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.IsDesignMode() = True OrElse Me.LKCentreModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKCentreModel.ID
            End If
        End Get
    End Property
    Public ReadOnly Property CentreID_Label As String
        Get
            Dim str As String = ""
            ' UserGetLabelDsc is given str and reports whether a user-defined label applies. When
            ' it returns True, str is returned as the call left it. When it returns False, the
            ' language lookup below replaces it. Every _Label property in this class follows this
            ' same two-step pattern with its own key and default.
            Dim AllowUserCodes As Boolean = Me.UserGetLabelDsc("CentreID", str)
            If AllowUserCodes = False Then
                ' The key CentreID is looked up in the language strings, with "Centre ID" as the
                ' fallback text.
                str = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property CentreID_Visible As Boolean
        Get
            ' Hide and Show are obeyed directly. For CentreID, Notspecified also shows the field,
            ' and any other enum value hides it.
            Select Case Me.UserCodeCheckVisibility("CentreID")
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
#Region ":: ContactName Cx"
    Public ReadOnly Property ContactName As String Implements ILKCentreViewModel.ContactName
        Get
            ' The design-mode check comes first, so the designer shows the placeholder text even
            ' when a model happens to be set.
            If Bootstrapper.IsDesignMode() = True OrElse Me.LKCentreModel Is Nothing Then
                Return "(ContactName Value)"
            Else
                Return Me.LKCentreModel.ContactName
            End If
        End Get
    End Property
    Public ReadOnly Property ContactName_Label As String
        Get
            Dim str As String = ""
            Dim AllowUserCodes As Boolean = Me.UserGetLabelDsc("ContactName", str)
            If AllowUserCodes = False Then
                str = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return str
        End Get
    End Property
    ''' <summary>
    ''' Hide and Show from the user codes win outright. Only under Notspecified does the field's own
    ''' content decide, and any unlisted enum value hides it.
    ''' </summary>
    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In VB, comparing a string to "" with = is also true when the string is
                    ' Nothing. A contact name that is missing or empty in the model therefore
                    ' hides the field. In design mode the placeholder is non-empty, so the field
                    ' shows.
                    If Me.ContactName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region ":: Area Cx"
    ''' <summary>
    ''' Area is a nullable Guid. Unlike the string fields, its visibility test below uses HasValue
    ''' rather than an empty comparison.
    ''' </summary>
    Public ReadOnly Property Area As Nullable(Of Guid) Implements ILKCentreViewModel.Area
        Get
            If Bootstrapper.IsDesignMode() = True OrElse Me.LKCentreModel Is Nothing Then
                ' Design mode and a missing model both return a fixed Guid that always has a
                ' value. As a result, Area_Visible shows the field under Notspecified in those
                ' cases.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.LKCentreModel IsNot Nothing Then
                    If Me.LKCentreModel.Area.HasValue = True Then
                        Return Me.LKCentreModel.Area
                    End If
                End If
            End If
            ' This line is reached only when a model is loaded but its Area has no value. The
            ' getter then returns Nothing, leaving HasValue False.
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Area_Label As String
        Get
            Dim str As String = ""
            Dim AllowUserCodes As Boolean = Me.UserGetLabelDsc("Area", str)
            If AllowUserCodes = False Then
                str = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property Area_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no Area value the field hides under Notspecified. For example, a loaded
                    ' centre whose Area is Nothing gives Area = Nothing, HasValue False, and
                    ' Area_Visible False.
                    If Me.Area.HasValue = False Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region ":: Manager Cx"
    ''' <summary>
    ''' Manager follows the same nullable pattern as Area: a fixed Guid in design mode or without a
    ''' model, the model's value when present, and otherwise Nothing.
    ''' </summary>
    Public ReadOnly Property Manager As Nullable(Of Guid) Implements ILKCentreViewModel.Manager
        Get
            If Bootstrapper.IsDesignMode() = True OrElse Me.LKCentreModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.LKCentreModel IsNot Nothing Then
                    If Me.LKCentreModel.Manager.HasValue = True Then
                        Return Me.LKCentreModel.Manager
                    End If
                End If
            End If
            ' A loaded model with no Manager ends up here and returns Nothing, which makes
            ' Manager_Visible False under Notspecified.
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Manager_Label As String
        Get
            Dim str As String = ""
            Dim AllowUserCodes As Boolean = Me.UserGetLabelDsc("Manager", str)
            If AllowUserCodes = False Then
                str = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property Manager_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The test reads through the Manager property rather than the model directly.
                    ' It therefore sees the design-mode Guid too, and in that case the field
                    ' shows.
                    If Me.Manager.HasValue = False Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region ":: Email Cx"
    Public ReadOnly Property Email As String Implements ILKCentreViewModel.Email
        Get
            ' Each string field returns a bracketed placeholder naming itself in design mode. This
            ' gives the designer visible, non-empty text, and the _Visible checks then show the
            ' field.
            If Bootstrapper.IsDesignMode() = True OrElse Me.LKCentreModel Is Nothing Then
                Return "(Email Value)"
            Else
                Return Me.LKCentreModel.Email
            End If
        End Get
    End Property
    Public ReadOnly Property Email_Label As String
        Get
            Dim str As String = ""
            Dim AllowUserCodes As Boolean = Me.UserGetLabelDsc("Email", str)
            If AllowUserCodes = False Then
                str = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An Email that is missing or empty hides the field when the user codes leave
                    ' visibility Notspecified.
                    If Me.Email = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region ":: WorkEmail Cx"
    Public ReadOnly Property WorkEmail As String Implements ILKCentreViewModel.WorkEmail
        Get
            ' WorkEmail is kept separate from Email and has its own label key, visibility key and
            ' placeholder.
            If Bootstrapper.IsDesignMode() = True OrElse Me.LKCentreModel Is Nothing Then
                Return "(WorkEmail Value)"
            Else
                Return Me.LKCentreModel.WorkEmail
            End If
        End Get
    End Property
    Public ReadOnly Property WorkEmail_Label As String
        Get
            Dim str As String = ""
            Dim AllowUserCodes As Boolean = Me.UserGetLabelDsc("WorkEmail", str)
            If AllowUserCodes = False Then
                str = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property WorkEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visibility depends only on WorkEmail itself, not on whether Email is filled.
                    If Me.WorkEmail = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region ":: Mobile1 Cx"
    Public ReadOnly Property Mobile1 As String Implements ILKCentreViewModel.Mobile1
        Get
            ' The model's value is returned as it is, with no trimming. A value of spaces counts
            ' as non-empty and shows the field under Notspecified.
            If Bootstrapper.IsDesignMode() = True OrElse Me.LKCentreModel Is Nothing Then
                Return "(Mobile1 Value)"
            Else
                Return Me.LKCentreModel.Mobile1
            End If
        End Get
    End Property
    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim str As String = ""
            Dim AllowUserCodes As Boolean = Me.UserGetLabelDsc("Mobile1", str)
            If AllowUserCodes = False Then
                str = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, a Mobile1 that is missing or empty hides the field.
                    If Me.Mobile1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region ":: AddressLine1 Cx"
    Public ReadOnly Property AddressLine1 As String Implements ILKCentreViewModel.AddressLine1
        Get
            ' The address lines, Town, County and PostCode each repeat the value, label and
            ' visibility pattern, and each is keyed by its own property name.
            If Bootstrapper.IsDesignMode() = True OrElse Me.LKCentreModel Is Nothing Then
                Return "(AddressLine1 Value)"
            Else
                Return Me.LKCentreModel.AddressLine1
            End If
        End Get
    End Property
    Public ReadOnly Property AddressLine1_Label As String
        Get
            Dim str As String = ""
            Dim AllowUserCodes As Boolean = Me.UserGetLabelDsc("AddressLine1", str)
            If AllowUserCodes = False Then
                str = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The address lines are checked independently, so AddressLine2 can show while
                    ' AddressLine1 is hidden, or the reverse.
                    If Me.AddressLine1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region ":: AddressLine2 Cx"
    Public ReadOnly Property AddressLine2 As String Implements ILKCentreViewModel.AddressLine2
        Get
            If Bootstrapper.IsDesignMode() = True OrElse Me.LKCentreModel Is Nothing Then
                Return "(AddressLine2 Value)"
            Else
                Return Me.LKCentreModel.AddressLine2
            End If
        End Get
    End Property
    Public ReadOnly Property AddressLine2_Label As String
        Get
            Dim str As String = ""
            Dim AllowUserCodes As Boolean = Me.UserGetLabelDsc("AddressLine2", str)
            If AllowUserCodes = False Then
                str = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty AddressLine2 under Notspecified hides the field.
                    If Me.AddressLine2 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region ":: Town Cx"
    Public ReadOnly Property Town As String Implements ILKCentreViewModel.Town
        Get
            ' The same design-mode and missing-model guard applies before reading Town from the
            ' model.
            If Bootstrapper.IsDesignMode() = True OrElse Me.LKCentreModel Is Nothing Then
                Return "(Town Value)"
            Else
                Return Me.LKCentreModel.Town
            End If
        End Get
    End Property
    Public ReadOnly Property Town_Label As String
        Get
            Dim str As String = ""
            Dim AllowUserCodes As Boolean = Me.UserGetLabelDsc("Town", str)
            If AllowUserCodes = False Then
                str = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, Town shows only when it holds a value.
                    If Me.Town = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region ":: County Cx"
    Public ReadOnly Property County As String Implements ILKCentreViewModel.County
        Get
            If Bootstrapper.IsDesignMode() = True OrElse Me.LKCentreModel Is Nothing Then
                Return "(County Value)"
            Else
                Return Me.LKCentreModel.County
            End If
        End Get
    End Property
    Public ReadOnly Property County_Label As String
        Get
            Dim str As String = ""
            Dim AllowUserCodes As Boolean = Me.UserGetLabelDsc("County", str)
            If AllowUserCodes = False Then
                str = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, County shows only when it holds a value.
                    If Me.County = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region ":: PostCode Cx"
    Public ReadOnly Property PostCode As String Implements ILKCentreViewModel.PostCode
        Get
            If Bootstrapper.IsDesignMode() = True OrElse Me.LKCentreModel Is Nothing Then
                ' The PostCode placeholder is returned in design mode or when no model has been
                ' loaded yet.
                Return "(PostCode Value)"
            Else
                Return Me.LKCentreModel.PostCode
            End If
        End Get
    End Property
    Public ReadOnly Property PostCode_Label As String
        Get
            Dim str As String = ""
            Dim AllowUserCodes As Boolean = Me.UserGetLabelDsc("PostCode", str)
            If AllowUserCodes = False Then
                str = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A PostCode that is missing or empty hides the field under Notspecified.
                    If Me.PostCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region ":: Archive Cx"
    ''' <summary>
    ''' Overrides the base Archive flag. It returns False in design mode or with no model loaded, so
    ''' an unloaded view model never reads as archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode() = True OrElse Me.LKCentreModel Is Nothing Then
                Return False
            Else
                Return Me.LKCentreModel.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim str As String = ""
            Dim AllowUserCodes As Boolean = Me.UserGetLabelDsc("Archive", str)
            If AllowUserCodes = False Then
                str = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' Archive is a Boolean with no empty state, so Notspecified simply shows it, the same
            ' as CentreID.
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
#End Region
#Region ":: Systems"
    ''' <summary>
    ''' The name from GetDisplayName is preferred. Only when that comes back empty is ContactName
    ''' used instead, and ContactName may itself be a placeholder or Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim str As String = Me.GetDisplayName
            ' With no model in design mode, an empty GetDisplayName makes this return
            ' "(ContactName Value)".
            If str = "" Then str = Me.ContactName
            Return str
        End Get
    End Property
#End Region

#Region ":: Reference Functions"
    ''' <summary>
    ''' Loads the centre only when no model is set yet, then reports success or failure through a
    ''' ServerReplyContext.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' An existing model short-circuits the load and returns an empty reply, even if the ID
        ' asked for differs from the loaded model's ID. For example, after loading centre A, a
        ' call with centre B's ID returns at once and keeps A.
        If Me.LKCentreModel IsNot Nothing Then Return New ServerReplyContext
        ' Each load creates a new CentreProxy and awaits a lookup by ID.
        Dim result = Await (New CentreProxy).CentreLookupItemAsync(ID)
        ' On failure, the proxy's result is converted and returned, and LKCentreModel stays
        ' Nothing. A later call will therefore try the lookup again.
        If result.Success = False Then Return result.ToServerReplyContext
        ' Assigning through the property stores the model in the base class and raises the
        ' LKCentreModel change notification.
        Me.LKCentreModel = result.Model
        ' A fresh ServerReplyContext marks success. It is the same value the already-loaded case
        ' returns, so callers cannot tell the two apart.
        Return New ServerReplyContext
    End Function
#End Region
End Class
