' Wraps one funding lookup record for display, exposing its description, archive flag and ID, each
' with a label and a visibility flag. The record lives in the base class's LKBaseModel slot and is
' read through LKFundingModel. Every value property checks that slot first, so design mode or an
' unloaded item gives placeholder values. EnsureItemLoadedAsync fills the slot on demand from the
' funding proxy.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKFundingViewModel
    Inherits LKBaseViewModel
    Implements ILKFundingViewModel

    Property LKFundingModel As Models.LKFundingModel Implements ILKFundingViewModel.LKFundingModel
        Get
            Return (LKBaseModel)
        End Get
        Set(value As Models.LKFundingModel)
            ' The setter writes the shared base slot and announces only LKFundingModel;
            ' FundingDsc, Archive and DisplayName raise no change of their own.
            LKBaseModel = value
            RaisePropertyChanged("LKFundingModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' An empty Guid stands for "no item", both in the designer and before a record is
            ' assigned.
            If Bootstrapper.IsDesignMode OrElse LKFundingModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKFundingModel.ID
        End Get
    End Property

#Region "Field Properties"

    Public ReadOnly Property Funding_Label As String
        Get
            Dim sOut As String = ""
            ' A user-specific label wins when UserGetLabelDsc returns True and fills sOut;
            ' otherwise the language string for the key is used, with the second argument as
            ' fallback text.
            If Not Me.UserGetLabelDsc("Funding", sOut) Then
                sOut = XperiosLanguage.GetLanguageString("Funding", "Funding")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property Funding_Visible As Boolean
        Get
            ' Only an explicit Hide or an unrecognised setting hides the field; Notspecified shows
            ' it.
            Select Case Me.UserCodeCheckVisibility("Funding")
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

    Public ReadOnly Property FundingDsc As String Implements ILKFundingViewModel.FundingDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKFundingModel Is Nothing Then Return "(FundingDsc Value)"
            Return LKFundingModel.FundingDsc
        End Get
    End Property

    Public ReadOnly Property FundingDsc_Label As String
        Get
            Dim sOut As String = ""
            If Not Me.UserGetLabelDsc("FundingDsc", sOut) Then
                sOut = XperiosLanguage.GetLanguageString("FundingDsc", "Funding")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property FundingDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FundingDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' FundingDsc returns a placeholder when no record is loaded, so the automatic hide
                ' below applies only to a loaded record whose description is empty or Nothing,
                ' which VB compares equal to "".
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'automatic hide condition if value is empty
                    If Me.FundingDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKFundingModel Is Nothing Then Return False
            Return LKFundingModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim sOut As String = ""
            If Not Me.UserGetLabelDsc("Archive", sOut) Then
                sOut = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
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


    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' The base display name takes precedence, so with an empty base name and FundingDsc
            ' "Research Grant" the result is "Research Grant".
            Dim sDisplayName As String = MyBase.GetDisplayName()

            If sDisplayName = "" Then
                sDisplayName = FundingDsc
            End If

            Return (sDisplayName)
        End Get
    End Property


    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' The fetch runs only while no record is held, so repeat calls after success make no
        ' request; the ID parameter shadows the ID property.
        If LKFundingModel Is Nothing Then
            Dim reply = Await New FundingProxy().FundingLookupItemAsync(ID)

            ' On failure the record stays Nothing, so a later call retries.
            If Not reply.Success Then Return reply.ToServerReplyContext

            LKFundingModel = reply.Model
        End If

        Return New ServerReplyContext
    End Function

End Class
