' Wraps one data point model for display, so that each of its fields comes as a value, a localized
' label and a visibility flag. Value getters read from LKDataPointModel and return fixed
' placeholders in design mode or before a model is loaded. Labels try UserGetLabelDsc first and
' fall back to a language-string lookup with an English default. Visibility maps the result of
' UserCodeCheckVisibility to a Boolean. GetItem loads the model through the data proxy, and
' DisplayName and AbbrvDsc fall back in a chain that ends at DataPointDsc.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Core

Public Class LKDataPointViewModel : Inherits LKBaseViewModel : Implements ILKDataPointViewModel

    ''' <summary>
    ''' Every value property reads from this model, and while it is Nothing they return placeholders
    ''' instead of throwing.
    ''' </summary>
    Public Property LKDataPointModel As LKDataPointModel Implements ILKDataPointViewModel.LKDataPointModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode or with no model loaded, a fixed parsed Guid is returned in place of
            ' the model's ID.
            If Bootstrapper.isDesignMode OrElse LKDataPointModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDataPointModel.ID
        End Get
    End Property

#Region "Overrides"

    Public ReadOnly Property DataPoint_Label As String
        Get
            Dim strReturn = ""
            ' When UserGetLabelDsc returns True, strReturn as it stands after the call is the
            ' label. Otherwise the language lookup for key "DataPoint" is used, with "Data Point"
            ' as the default.
            If Not UserGetLabelDsc("DataPoint", strReturn) Then
                strReturn = Language.GetLanguageString("DataPoint", "Data Point")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property DataPoint_Visible As Boolean
        Get
            ' Hidden gives False and Visible gives True. CalculateVisibility also gives True
            ' because this field has no computed rule, and any other enum value gives False.
            Select Case Me.UserCodeCheckVisibility("DataPoint")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CalculateVisibility
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property DataPointDsc As String Implements ILKDataPointViewModel.DataPointDsc
        Get
            ' The design-time placeholder text gives the designer something to show and keeps
            ' DataPointDsc_Visible True under CalculateVisibility.
            If Bootstrapper.isDesignMode OrElse LKDataPointModel Is Nothing Then Return "(DataPointDsc Value)"
            Return LKDataPointModel.DataPointDsc
        End Get
    End Property

    Public ReadOnly Property DataPointDsc_Label As String
        Get
            Dim strReturn = ""
            If Not UserGetLabelDsc("DataPointDsc", strReturn) Then
                strReturn = Language.GetLanguageString("DataPointDsc", "Data Point")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property DataPointDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DataPointDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CalculateVisibility
                    ' Under CalculateVisibility the field is hidden only when the description is
                    ' empty. For example, "" gives False and "Sensor A" gives True.
                    If DataPointDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Campaign As Guid Implements ILKDataPointViewModel.Campaign
        Get
            If Bootstrapper.isDesignMode OrElse LKDataPointModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDataPointModel.Campaign
        End Get
    End Property

    Public ReadOnly Property Campaign_Label As String
        Get
            Dim strReturn = ""
            If Not UserGetLabelDsc("Campaign", strReturn) Then
                strReturn = Language.GetLanguageString("Campaign", "Campaign")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property Campaign_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Campaign")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CalculateVisibility
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Award As Integer Implements ILKDataPointViewModel.Award
        Get
            ' Returning 1 in design mode means Award_Visible stays True under CalculateVisibility
            ' in the designer.
            If Bootstrapper.isDesignMode OrElse LKDataPointModel Is Nothing Then Return 1
            Return LKDataPointModel.Award
        End Get
    End Property

    Public ReadOnly Property Award_Label As String
        Get
            Dim strReturn = ""
            If Not UserGetLabelDsc("Award", strReturn) Then
                strReturn = Language.GetLanguageString("Award", "Award")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property Award_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Award")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CalculateVisibility
                    ' For an Integer, comparing with Nothing compares with 0. So an Award of 0
                    ' hides the field and an Award of 5 shows it.
                    If Award = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RecordRepeats As Boolean Implements ILKDataPointViewModel.RecordRepeats
        Get
            ' Nothing converts to False for a Boolean, so RecordRepeats reads False in design mode
            ' or without a model.
            If Bootstrapper.isDesignMode OrElse LKDataPointModel Is Nothing Then Return Nothing
            Return LKDataPointModel.RecordRepeats
        End Get
    End Property

    Public ReadOnly Property RecordRepeats_Label As String
        Get
            Dim strReturn = ""
            If Not UserGetLabelDsc("RecordRepeats", strReturn) Then
                strReturn = Language.GetLanguageString("RecordRepeats", "Record Repeats")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property RecordRepeats_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RecordRepeats")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CalculateVisibility
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' As with RecordRepeats, Nothing here yields False.
            If Bootstrapper.isDesignMode OrElse LKDataPointModel Is Nothing Then Return Nothing
            Return LKDataPointModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim strReturn = ""
            If Not UserGetLabelDsc("Archive", strReturn) Then
                strReturn = Language.GetLanguageString("Archive", "Archive")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CalculateVisibility
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' An abbreviation from GetAbbrv wins. If it is empty, one is derived from DisplayName,
            ' which may itself fall back to DataPointDsc.
            Dim strReturn As String = GetAbbrv()
            If strReturn = "" Then strReturn = CoreFunctions.GetAbbreviation(DisplayName)
            Return strReturn
        End Get
    End Property


    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' An explicit display name from GetDisplayName wins. If it is empty, the model's
            ' description is used, which in design mode is the placeholder text.
            Dim strReturn As String = GetDisplayName()
            If strReturn = "" Then strReturn = DataPointDsc
            Return strReturn
        End Get
    End Property

#End Region


    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        Dim prox As New Tortenix.DataProxy.DataPointProxy
        ' A new proxy is created for each call, and the lookup for the given ID is awaited, so
        ' callers must await GetItem before reading the value properties.
        Dim rp = Await prox.DataPointLookupItemAsync(ID, False)

        ' On failure the existing model is left untouched and the proxy's reply is converted and
        ' handed back to the caller.
        If Not rp.Success Then Return rp.ToServerReplyContext

        ' Replacing the model switches every value, label-dependent and visibility property over
        ' to the loaded record.
        LKDataPointModel = rp.Model


        ' A new default ServerReplyContext is returned on the success path, after the model has
        ' been assigned.
        Return New ServerReplyContext

    End Function
End Class
