' Wraps one register key model as a bindable view model, reading the model from the base class's
' LKBaseModel slot through the typed LKRegisterKeyModel property. Each model field gets three
' properties: a value getter, a caption, and a visibility flag. Value getters return a fixed
' placeholder in design mode or when no model is set. Captions come first from UserGetLabelDsc,
' then from the language table with a built-in default. Visibility comes from
' UserCodeCheckVisibility, and for some text fields also from whether the value is empty.
' EnsureItemLoadedAsync fetches the model by ID from the data proxy when none has been assigned
' yet.
Imports Tortenix.Xperios.Core

Public Class LKRegisterKeyViewModel
    Inherits LKBaseViewModel
    Implements ILKRegisterKeyViewModel

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The model lives in the base class's LKBaseModel, so the typed property only casts it on
    ''' read. LKBaseModel must be Nothing or an LKRegisterKeyModel, or CType throws
    ''' InvalidCastException.
    ''' </summary>
    Public Property LKRegisterKeyModel As Models.LKRegisterKeyModel Implements ILKRegisterKeyViewModel.LKRegisterKeyModel
        Get
            Return CType(LKBaseModel, Models.LKRegisterKeyModel)
        End Get
        Set(ByVal value As Models.LKRegisterKeyModel)
            Me.LKBaseModel = value
            ' Only this property's name is announced. The field properties below hold no copies
            ' and read through the model on each get.
            RaisePropertyChanged(NameOf(LKRegisterKeyModel))
        End Set
    End Property

    ''' <summary>
    ''' Design mode and a missing model both fall back to the same fixed parsed Guid instead of
    ''' touching the model. RefreshModifiedItem in the collection matches on this value.
    ''' </summary>
    Public Overrides ReadOnly Property ID As System.Guid

        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKRegisterKeyModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKRegisterKeyModel.ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption key "RegisterKey" differs from RegisterKeyDsc's key, but both default to the
    ''' text "Register Key". The two captions only differ if the language table or a user label sets
    ''' them apart.
    ''' </summary>
    Public ReadOnly Property RegisterKey_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("RegisterKey", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Show and Notspecified both mean visible, Hide means hidden, and any other enum value falls
    ''' through to False at the end.
    ''' </summary>
    Public ReadOnly Property RegisterKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey")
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

    ''' <summary>
    ''' The placeholder text keeps bindings showing something at design time and before a model is
    ''' assigned. It also feeds DisplayName and the collection's text filters.
    ''' </summary>
    Public ReadOnly Property RegisterKeyDsc As String Implements ILKRegisterKeyViewModel.RegisterKeyDsc
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RegisterKeyDsc Value)"
            End If
            If LKRegisterKeyModel Is Nothing Then
                Return "(RegisterKeyDsc Value)"
            Else
                Return LKRegisterKeyModel.RegisterKeyDsc
            End If
        End Get
    End Property
    Public ReadOnly Property RegisterKeyDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("RegisterKeyDsc", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("RegisterKeyDsc", "Register Key")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Unlike RegisterKey_Visible, Notspecified here depends on the value. An empty description
    ''' hides the field, and so does Nothing, because VB's = treats Nothing as "". With no model the
    ''' placeholder text is non-empty, so the field shows.
    ''' </summary>
    Public ReadOnly Property RegisterKeyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKeyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If RegisterKeyDsc = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same placeholder fallback as RegisterKeyDsc. The value is passed straight through from the
    ''' model.
    ''' </summary>
    Public ReadOnly Property RegisterKeyChar As String Implements ILKRegisterKeyViewModel.RegisterKeyChar
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RegisterKeyChar Value)"
            End If
            If LKRegisterKeyModel Is Nothing Then
                Return "(RegisterKeyChar Value)"
            Else
                Return LKRegisterKeyModel.RegisterKeyChar
            End If
        End Get
    End Property
    Public ReadOnly Property RegisterKeyChar_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("RegisterKeyChar", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("RegisterKeyChar", "Register Key Char")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Notspecified hides the field only when RegisterKeyChar is empty or Nothing. Explicit Show or
    ''' Hide settings override that.
    ''' </summary>
    Public ReadOnly Property RegisterKeyChar_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKeyChar")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If RegisterKeyChar = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields fall back to False in design mode or without a model, so an unloaded item
    ''' reads as not present.
    ''' </summary>
    Public ReadOnly Property Present As Boolean Implements ILKRegisterKeyViewModel.Present
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If LKRegisterKeyModel Is Nothing Then
                Return False
            Else
                Return LKRegisterKeyModel.Present
            End If
        End Get
    End Property
    Public ReadOnly Property Present_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Present", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Present", "Present")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Present_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Present")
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

    ''' <summary>
    ''' Same False fallback as Present. There is no value-based visibility check for booleans, so
    ''' Notspecified always shows them.
    ''' </summary>
    Public ReadOnly Property Chargeable As Boolean Implements ILKRegisterKeyViewModel.Chargeable
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If LKRegisterKeyModel Is Nothing Then
                Return False
            Else
                Return LKRegisterKeyModel.Chargeable
            End If
        End Get
    End Property
    Public ReadOnly Property Chargeable_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Chargeable", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Chargeable", "Chargeable")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Chargeable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Chargeable")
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

    ''' <summary>
    ''' With no model, ColourHex returns the placeholder text rather than a hex value. Code parsing
    ''' it as a colour must check that a model has been loaded.
    ''' </summary>
    Public ReadOnly Property ColourHex As String Implements ILKRegisterKeyViewModel.ColourHex
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ColourHex Value)"
            End If
            If LKRegisterKeyModel Is Nothing Then
                Return "(ColourHex Value)"
            Else
                Return LKRegisterKeyModel.ColourHex
            End If
        End Get
    End Property
    Public ReadOnly Property ColourHex_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ColourHex", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' An empty or Nothing colour hides the field when the user setting is Notspecified.
    ''' </summary>
    Public ReadOnly Property ColourHex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ColourHex")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ColourHex = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ParentCanSelect As Boolean Implements ILKRegisterKeyViewModel.ParentCanSelect
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If LKRegisterKeyModel Is Nothing Then
                Return False
            Else
                Return LKRegisterKeyModel.ParentCanSelect
            End If
        End Get
    End Property
    Public ReadOnly Property ParentCanSelect_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ParentCanSelect", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ParentCanSelect", "Parent Can Select")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ParentCanSelect_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ParentCanSelect")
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

    ''' <summary>
    ''' The collection's VMFilteredLK reads this flag to drop archived keys unless
    ''' XperiosViewModel.IncludeArchive is set. Unloaded items count as not archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean

        Get
            If Bootstrapper.IsDesignMode Then Return False
            If LKRegisterKeyModel Is Nothing Then Return False Else Return LKRegisterKeyModel.Archive
        End Get

    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("Archive", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strLabel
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
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AbsentReasonProvided As Boolean Implements ILKRegisterKeyViewModel.AbsentReasonProvided
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If LKRegisterKeyModel Is Nothing Then
                Return False
            Else
                Return LKRegisterKeyModel.AbsentReasonProvided
            End If
        End Get
    End Property
    Public ReadOnly Property AbsentReasonProvided_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("AbsentReasonProvided", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("AbsentReasonProvided", "Absent Reason Provided")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property AbsentReasonProvided_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AbsentReasonProvided")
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

    ''' <summary>
    ''' The base class's GetDisplayName wins when it returns non-empty text. Otherwise the
    ''' description is shown, which becomes the placeholder text if no model is set.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String

        Get
            Dim G As String = GetDisplayName
            If G = "" Then Return RegisterKeyDsc Else Return G
        End Get

    End Property

    ''' <summary>
    ''' The ID parameter shadows the ID property, so the lookup uses the caller's value. Once a
    ''' model is set, this returns a new reply context at once without calling the server, whatever
    ''' ID is passed.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        If LKRegisterKeyModel IsNot Nothing Then Return New Tortenix.Xperios.Core.ServerReplyContext

        Dim RegisterKeyProxy As New DataProxy.RegisterKeyProxy
        Dim pctx As Tortenix.Xperios.Core.ServerLKModelReplyContext(Of Tortenix.Xperios.Models.LKRegisterKeyModel) = Await RegisterKeyProxy.RegisterKeyLookupItemAsync(ID)
        ' On failure the proxy's reply is converted and returned, and the model stays Nothing, so
        ' a later call tries the lookup again.
        If Not pctx.Success Then Return pctx.ToServerReplyContext
        ' Assigning through the property setter stores the model in LKBaseModel and raises
        ' PropertyChanged.
        LKRegisterKeyModel = pctx.Model

        ' The success path returns a new default reply context rather than the proxy's reply.
        Return New Tortenix.Xperios.Core.ServerReplyContext
    End Function

End Class
