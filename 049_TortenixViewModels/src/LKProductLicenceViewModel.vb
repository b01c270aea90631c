' Wraps one product licence lookup record for display, exposing each field through three
' properties: the value itself, a caption, and a visibility flag. Value properties read from
' LKProductLicenceModel. While the designer is running, or before a model is set, they return
' constants. Captions and visibility are resolved per field name through the base class's user
' hooks, with a language lookup as the fallback. GetItem must complete successfully for the value
' properties to return real data, since it is the only code here that fills the model.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio
Imports SD = System.Data
Imports SDC = System.Data.Common

''' <summary>
''' default LKViewModel for ProductLicence object
''' </summary>
Public Class LKProductLicenceViewModel
    Inherits LKBaseViewModel
    Implements ILKProductLicenceViewModel

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stays Nothing until GetItem or a caller assigns it; until then every value property below
    ''' returns its fallback instead of record data.
    ''' </summary>
    Public Property LKProductLicenceModel As LKProductLicenceModel _
        Implements ILKProductLicenceViewModel.LKProductLicenceModel
    ''' <summary>
    ''' Design mode is checked before the model, so the designer never touches a model. An unloaded
    ''' item returns the same constant GUID, so ID alone cannot tell the two states apart.
    ''' </summary>
    Public Overrides ReadOnly Property ID As System.Guid Implements ILKBaseViewModel.ID
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKProductLicenceModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKProductLicenceModel.ID
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc gets the first say and fills sTmp by reference when it returns True. Only
    ''' when it returns False is the language lookup used, with the English text as its default.
    ''' Every _Label property here follows this pattern.
    ''' </summary>
    Public ReadOnly Property ProductLicence_Label As String
        Get
            Dim sTmp As String = ""
            If Not UserGetLabelDsc("ProductLicence", sTmp) Then
                sTmp = Language.GetLanguageString("ProductLicence", "Product Licence")
            End If
            Return sTmp
        End Get
    End Property
    ''' <summary>
    ''' cvNo hides the field, while cvYes and cvDefault show it. Any other returned value falls
    ''' through the Select and hides it.
    ''' </summary>
    Public ReadOnly Property ProductLicence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProductLicence")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property CustomerID As Guid Implements ILKProductLicenceViewModel.CustomerID
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKProductLicenceModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKProductLicenceModel.CustomerID
        End Get
    End Property
    Public ReadOnly Property CustomerID_Label As String
        Get
            Dim sTmp As String = ""
            If Not UserGetLabelDsc("CustomerID", sTmp) Then
                sTmp = Language.GetLanguageString("CustomerID", "Customer ID")
            End If
            Return sTmp
        End Get
    End Property
    Public ReadOnly Property CustomerID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ProductID As Guid Implements ILKProductLicenceViewModel.ProductID
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKProductLicenceModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKProductLicenceModel.ProductID
        End Get
    End Property
    Public ReadOnly Property ProductID_Label As String
        Get
            Dim sTmp As String = ""
            If Not UserGetLabelDsc("ProductID", sTmp) Then
                sTmp = Language.GetLanguageString("ProductID", "Product ID")
            End If
            Return sTmp
        End Get
    End Property
    Public ReadOnly Property ProductID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProductID")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The fallback is 1 rather than 0, which keeps NoOfLicences_Visible True in design mode and
    ''' before a model is loaded.
    ''' </summary>
    Public ReadOnly Property NoOfLicences As Integer Implements ILKProductLicenceViewModel.NoOfLicences
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If LKProductLicenceModel Is Nothing Then Return 1
            Return LKProductLicenceModel.NoOfLicences
        End Get
    End Property
    Public ReadOnly Property NoOfLicences_Label As String
        Get
            Dim sTmp As String = ""
            If Not UserGetLabelDsc("NoOfLicences", sTmp) Then
                sTmp = Language.GetLanguageString("NoOfLicences", "No Of Licences")
            End If
            Return sTmp
        End Get
    End Property
    Public ReadOnly Property NoOfLicences_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfLicences")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    ' Only the default case looks at the data. For example, a loaded model with 0
                    ' licences hides the field, yet a cvYes answer still shows it.
                    If NoOfLicences = 0 Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String Implements ILKBaseViewModel.AbbrvDsc
        Get
            ' The base class's own abbreviation wins; only an empty result falls back to one
            ' derived from DisplayName.
            Dim sTmp As String = Me.GetAbbrv
            If sTmp = "" Then sTmp = CoreFunctions.GetAbbreviation(DisplayName)
            Return sTmp
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String Implements ILKBaseViewModel.DisplayName
        Get
            ' Unlike the product view model, there is no fallback here, so an empty GetDisplayName
            ' result reaches AbbrvDsc unchanged.
            Dim sTmp As String = GetDisplayName()
            Return sTmp
        End Get
    End Property

    ''' <summary>
    ''' On failure the proxy's reply is converted and returned, and the current model is kept. On
    ''' success the model is replaced, and a new ServerReplyContext is returned instead of the
    ''' proxy's reply.
    ''' </summary>
    Public Async Function GetItem(ID As System.Guid) As Task(Of ServerReplyContext)
        '=== Override Method ===
        Dim oProxy As New ProductLicenceProxy()
        Dim repCtx As ServerLKModelReplyContext(Of LKProductLicenceModel) = Await oProxy.ProductLicenceLookupItemAsync(ID, False)
        If repCtx.Success = False Then Return repCtx.ToServerReplyContext()
        Me.LKProductLicenceModel = repCtx.Model
        '=== Override Method ===

        Return New ServerReplyContext()
    End Function

End Class
