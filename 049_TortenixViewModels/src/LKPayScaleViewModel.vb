' Wraps one pay-scale lookup record for display, exposing its description, hourly-rate flag and
' archive flag, each with a matching label and visibility property. Each value getter returns a
' fixed fallback in design mode or while LKPayScaleModel is unset. Each label comes from the
' user's label setting, or from the language table when that is absent. Each visibility flag comes
' from the user's visibility code for that field. GetItem fills or replaces the model from the pay
' scale proxy, and DisplayName and AbbrvDsc build on the description.
Imports System.ComponentModel.DataAnnotations

Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports System.CodeDom.Compiler

Public Class LKPayScaleViewModel
    Inherits LKBaseViewModel
    Implements ILKPayScaleViewModel

#Region " Public Properties "
    ''' <summary>
    ''' Backing record for every value getter below; when it is Nothing, each getter gives its
    ''' fallback instead of failing.
    ''' </summary>
    Public Property LKPayScaleModel As LKPayScaleModel Implements ILKPayScaleViewModel.LKPayScaleModel
    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' Design mode and a missing model both give a constant Guid, so bindings and ID
            ' comparisons never dereference Nothing.
            If Bootstrapper.isDesignMode OrElse LKPayScaleModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKPayScaleModel.ID
        End Get
    End Property

#Region " Pay Scale "
    Public ReadOnly Property [PayScale_Label] As String
        Get
            Dim sLabel = ""
            ' When the user-label lookup reports False, the label falls back to the language
            ' table's "PayScale" entry, passing "Pay Scale" as the text.
            If UserGetLabelDsc("PayScale", sLabel) = False Then
                sLabel = Language.GetLanguageString("PayScale", "Pay Scale")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property [PayScale_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayScale")
                ' IfHaveData counts as visible here because the getter does not check for data;
                ' values outside the three listed cases hide the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IfHaveData
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " Pay Scale Dsc "
    Public ReadOnly Property PayScaleDsc As String Implements ILKPayScaleViewModel.PayScaleDsc
        Get
            ' Design surfaces show this literal so the bound field is visible at design time.
            If Bootstrapper.isDesignMode OrElse LKPayScaleModel Is Nothing Then Return "(PayScaleDsc Value)"
            Return LKPayScaleModel.PayScaleDsc
        End Get
    End Property
    Public ReadOnly Property [PayScaleDsc_Label] As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("PayScaleDsc", sLabel) = False Then
                sLabel = Language.GetLanguageString("PayScaleDsc", "Pay Scale")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property [PayScaleDsc_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayScaleDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IfHaveData
                    ' Only this field honours IfHaveData by checking data: an empty description
                    ' hides it. For example, an empty PayScaleDsc with IfHaveData gives False,
                    ' while "Grade A" gives True.
                    If PayScaleDsc = "" Then Return False
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Reads False when there is no model, so an unloaded item never reports an hourly rate.
    ''' </summary>
    Public ReadOnly Property [IsHourlyRate] As Boolean Implements ILKPayScaleViewModel.IsHourlyRate
        Get
            If Bootstrapper.isDesignMode OrElse LKPayScaleModel Is Nothing Then Return False
            Return LKPayScaleModel.IsHourlyRate
        End Get
    End Property
    Public ReadOnly Property [IsHourlyRate_Label] As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("IsHourlyRate", sLabel) = False Then
                sLabel = Language.GetLanguageString("IsHourlyRate", "Is Hourly Rate")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property [IsHourlyRate_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("IsHourlyRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IfHaveData
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Archive flag, which the collection's filters and default selection read
    ''' to skip archived entries.
    ''' </summary>
    Public Overrides ReadOnly Property [Archive] As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKPayScaleModel Is Nothing Then Return False
            Return LKPayScaleModel.Archive
        End Get
    End Property
    Public ReadOnly Property [Archive_Label] As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("Archive", sLabel) = False Then
                sLabel = Language.GetLanguageString("Archive", "Archive")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property [Archive_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IfHaveData
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " Public Methods "
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Falls back in two steps: with no stored abbreviation, the abbreviation is derived
            ' from DisplayName, which may itself come from PayScaleDsc.
            Dim sRet As String = GetAbbrv()
            If sRet = "" Then sRet = CoreFunctions.GetAbbreviation(DisplayName)
            Return sRet
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim sRet As String = GetDisplayName()
            ' With no custom display name, the description is used, e.g. "Grade A" becomes the
            ' DisplayName and the source for AbbrvDsc.
            If sRet = "" Then sRet = PayScaleDsc
            Return sRet
        End Get
    End Property
    ''' <summary>
    ''' Fetches a single record by ID; on failure the current model is left unchanged and the
    ''' proxy's failure is returned as a ServerReplyContext.
    ''' </summary>
    Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim modProxy As New PayScaleProxy()
        Dim modResults = Await modProxy.PayScaleLookupItemAsync(ID, False)
        If modResults.Success = False Then
            Return modResults.ToServerReplyContext
        End If
        ' Replaces the model only after a successful reply, so every value getter reflects the
        ' fetched record from here on.
        LKPayScaleModel = modResults.Model
        Return New ServerReplyContext
    End Function
#End Region

End Class
