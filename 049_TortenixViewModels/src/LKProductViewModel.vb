' Wraps one product lookup record for display, exposing the name and archive flag as value,
' caption and visibility properties, plus a caption and visibility pair for ProductID. Values come
' from LKProductModel, or from constants in design mode or before a model is set.
' LKProductViewModelCollection creates these objects, assigns the model, and filters on
' ProductName and Archive. GetItem can also load a single record through the product proxy.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio
Imports SD = System.Data
Imports SDC = System.Data.Common

''' <summary>
''' default LKViewModel for Product object
''' </summary>
Public Class LKProductViewModel
    Inherits LKBaseViewModel
    Implements ILKProductViewModel

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Set either by the owning collection when it loads the list or by GetItem; while Nothing,
    ''' ProductName and Archive return their fallbacks.
    ''' </summary>
    Public Property LKProductModel As LKProductModel _
        Implements ILKProductViewModel.LKProductModel
    Public Overrides ReadOnly Property ID As System.Guid Implements ILKBaseViewModel.ID
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKProductModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKProductModel.ID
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
    ''' The fallback text is not empty, so in design mode or without a model ProductName_Visible
    ''' stays True under cvDefault.
    ''' </summary>
    Public ReadOnly Property ProductName As String Implements ILKProductViewModel.ProductName
        Get
            If Bootstrapper.isDesignMode Then Return "(ProductName Value)"
            If LKProductModel Is Nothing Then Return "(ProductName Value)"
            Return LKProductModel.ProductName
        End Get
    End Property
    Public ReadOnly Property ProductName_Label As String
        Get
            Dim sTmp As String = ""
            If Not UserGetLabelDsc("ProductName", sTmp) Then
                sTmp = Language.GetLanguageString("ProductName", "Product Name")
            End If
            Return sTmp
        End Get
    End Property
    Public ReadOnly Property ProductName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProductName")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNo
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvYes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDefault
                    ' VB string equality treats Nothing as equal to "", so a loaded model whose
                    ' name is Nothing or empty hides the field under cvDefault. A non-empty name
                    ' shows it.
                    If ProductName = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The collection filters on this value, so an unloaded item counts as not archived and
    ''' survives the archive filters there.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean Implements ILKBaseViewModel.Archive
        Get
            If Bootstrapper.isDesignMode Then Return False
            If LKProductModel Is Nothing Then Return False
            Return LKProductModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim sTmp As String = ""
            If Not UserGetLabelDsc("Archive", sTmp) Then
                sTmp = Language.GetLanguageString("Archive", "Archive")
            End If
            Return sTmp
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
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

    Public Overrides ReadOnly Property AbbrvDsc As String Implements ILKBaseViewModel.AbbrvDsc
        Get
            Dim sTmp As String = Me.GetAbbrv
            If sTmp = "" Then sTmp = CoreFunctions.GetAbbreviation(DisplayName)
            Return sTmp
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String Implements ILKBaseViewModel.DisplayName
        Get
            Dim sTmp As String = GetDisplayName()
            ' Falls back to ProductName when the base class gives no display name. Because
            ' AbbrvDsc abbreviates DisplayName, that fallback also shapes the abbreviation.
            If sTmp = "" Then sTmp = Me.ProductName
            Return sTmp
        End Get
    End Property

    Public Async Function GetItem(ID As System.Guid) As Task(Of ServerReplyContext)
        '=== Override Method ===
        Dim oProxy As New ProductProxy()
        ' A failed lookup leaves the current model in place and returns the converted reply;
        ' success swaps the model and returns a new ServerReplyContext.
        Dim repCtx As ServerLKModelReplyContext(Of LKProductModel) = Await oProxy.ProductLookupItemAsync(ID, False)
        If repCtx.Success = False Then Return repCtx.ToServerReplyContext()
        Me.LKProductModel = repCtx.Model
        '=== Override Method ===

        Return New ServerReplyContext()
    End Function

End Class
