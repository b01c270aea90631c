' Wraps a dashboard part model for data binding, exposing each of its fields as a value getter, a
' label and a visibility flag, plus a formatted text for the chart type. The model lives in the
' base class's LKBaseModel slot and is set either through the LKDashboardPartModel property or by
' EnsureItemLoadedAsync, which fetches it from the server through a proxy. Value getters return
' placeholders in design mode or while no model is loaded, so bindings work before loading. Labels
' and visibility first consult the base class's user hooks and fall back to language strings and
' default rules.
Imports System.ComponentModel

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKDashboardPartViewModel
    Inherits LKBaseViewModel
    Implements ILKDashboardPartViewModel

    ''' <summary>
    ''' Getter and setter both go through the base LKBaseModel, so that slot is the only storage.
    ''' The setter raises a change notification only under this property's name, not for the field
    ''' properties that read through it.
    ''' </summary>
    Public Property LKDashboardPartModel As LKDashboardPartModel Implements ILKDashboardPartViewModel.LKDashboardPartModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(value As LKDashboardPartModel)
            Me.LKBaseModel = value
            Me.RaisePropertyChanged("LKDashboardPartModel")
        End Set
    End Property

    ''' <summary>
    ''' The design-mode check comes before the null check, so the designer never touches a model; in
    ''' both cases the result is the empty Guid.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKDashboardPartModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKDashboardPartModel.ID
        End Get
    End Property

    Public ReadOnly Property DashboardPart_Label() As String
        Get
            Dim r As String = ""
            ' When UserGetLabelDsc returns True it has already filled r; otherwise the label comes
            ' from XperiosLanguage by key, with the English text as the default.
            If Not UserGetLabelDsc("DashboardPart", r) Then
                r = XperiosLanguage.GetLanguageString("DashboardPart", "Dashboard Part")
            End If
            Return r
        End Get
    End Property

    Public ReadOnly Property DashboardPart_Visible() As Boolean
        Get
            ' Hide maps to False, Show and Notspecified to True, and any other enum value to
            ' False. The other plain visibility properties below follow the same mapping with
            ' their own keys.
            Select Case UserCodeCheckVisibility("DashboardPart")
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

    Public ReadOnly Property DashboardPartDsc As String Implements ILKDashboardPartViewModel.DashboardPartDsc
        Get
            ' With no model loaded this returns the non-empty placeholder text, which affects
            ' DashboardPartDsc_Visible and DisplayName.
            If Bootstrapper.IsDesignMode Then
                Return "(DashboardPartDsc Value)"
            End If
            If LKDashboardPartModel Is Nothing Then
                Return "(DashboardPartDsc Value)"
            End If
            Return LKDashboardPartModel.DashboardPartDsc
        End Get
    End Property

    Public ReadOnly Property DashboardPartDsc_Label() As String
        Get
            Dim r As String = ""
            If Not UserGetLabelDsc("DashboardPartDsc", r) Then
                r = XperiosLanguage.GetLanguageString("DashboardPartDsc", "Dashboard Part")
            End If
            Return r
        End Get
    End Property

    Public ReadOnly Property DashboardPartDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardPartDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The empty check only applies when no rule is set. Without a model the
                    ' placeholder is non-empty, so the field stays visible; a loaded model with an
                    ' empty description hides it.
                    If DashboardPartDsc = "" Then
                        Return False 'Dont show up if no value is set so there wont be a gap on the forms info bar
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-only view of the model's DashboardItem, falling back to the empty Guid like ID.
    ''' </summary>
    Public ReadOnly Property DashboardItem As Guid Implements ILKDashboardPartViewModel.DashboardItem
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKDashboardPartModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKDashboardPartModel.DashboardItem
        End Get
    End Property

    Public ReadOnly Property DashboardItem_Label() As String
        Get
            Dim r As String = ""
            If Not UserGetLabelDsc("DashboardItem", r) Then
                r = XperiosLanguage.GetLanguageString("DashboardItem", "Dashboard Item")
            End If
            Return r
        End Get
    End Property

    Public ReadOnly Property DashboardItem_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItem")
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

    ''' <summary>
    ''' Read-only view of the model's UserID, with the same empty Guid fallback.
    ''' </summary>
    Public ReadOnly Property UserID As Guid Implements ILKDashboardPartViewModel.UserID
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKDashboardPartModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKDashboardPartModel.UserID
        End Get
    End Property

    Public ReadOnly Property UserID_Label() As String
        Get
            Dim r As String = ""
            If Not UserGetLabelDsc("UserID", r) Then
                r = XperiosLanguage.GetLanguageString("UserID", "User ID")
            End If
            Return r
        End Get
    End Property

    Public ReadOnly Property UserID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID")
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

    ''' <summary>
    ''' The fallback of 1 means an unloaded part formats as "Pie" and counts as a set value for
    ''' ChartType_Visible.
    ''' </summary>
    Public ReadOnly Property ChartType As Integer Implements ILKDashboardPartViewModel.ChartType
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If LKDashboardPartModel Is Nothing Then
                Return 1
            End If
            Return LKDashboardPartModel.ChartType
        End Get
    End Property

    Public ReadOnly Property ChartType_Formatted() As String
        Get
            Dim r As String = ""
            ' A True result from UserGetFormattedValue returns the text it placed in r. Otherwise
            ' the Return statements inside the Select leave directly: 2 gives "Bar", while 0, 4 or
            ' any other value gives an empty string.
            If Not UserGetFormattedValue("ChartType", r) Then
                Select Case ChartType
                    Case 1 : Return "Pie"
                    Case 2 : Return "Bar"
                    Case 3 : Return "Line"
                    Case Else : Return ""
                End Select
            End If
            Return r
        End Get
    End Property

    Public ReadOnly Property ChartType_Label() As String
        Get
            Dim r As String = ""
            If Not UserGetLabelDsc("ChartType", r) Then
                r = XperiosLanguage.GetLanguageString("ChartType", "Chart Type")
            End If
            Return r
        End Get
    End Property

    Public ReadOnly Property ChartType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChartType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified only 0 hides the field; every other value, including ones
                    ' ChartType_Formatted renders as empty such as 4, keeps it visible.
                    If ChartType = 0 Then
                        Return False 'Dont show up if no value is set so there wont be a gap on the forms info bar
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ChartType_Pie_Visible() As Boolean
        Get
            ' Each chart choice has its own key ("ChartType_Pie", "ChartType_Bar",
            ' "ChartType_Line"), so the three can be hidden independently, and unlike
            ' ChartType_Visible none of them depends on the current value.
            Select Case UserCodeCheckVisibility("ChartType_Pie")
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

    Public ReadOnly Property ChartType_Bar_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChartType_Bar")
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

    Public ReadOnly Property ChartType_Line_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChartType_Line")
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
            ' A non-empty result from the base GetDisplayName wins; otherwise the description is
            ' used, so an unloaded part shows the placeholder text.
            Dim r As String = GetDisplayName()

            If r = "" Then r = DashboardPartDsc

            Return r
        End Get
    End Property

    ''' <summary>
    ''' Loads only when no model is present; if one is already set, the ID argument is ignored even
    ''' if it names a different part. The parameter shadows the ID property inside this method.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        If LKDashboardPartModel Is Nothing Then

            Dim dp As New DashboardPartProxy
            Dim sr = Await dp.DashboardPartLookupItemAsync(ID)
            ' On a failed lookup the server reply is converted and returned, and the model stays
            ' Nothing, so a later call will try the lookup again.
            If sr.Success = False Then Return sr.ToServerReplyContext
            ' Assigning through the property rather than LKBaseModel raises the
            ' LKDashboardPartModel change notification.
            Me.LKDashboardPartModel = sr.Model

        End If

        ' Both the already-loaded path and the successful load end here with a new
        ' ServerReplyContext.
        Return New ServerReplyContext

    End Function

End Class
