' Wraps a single leave-request lookup model for data binding, giving each field a value, a
' localized caption, a visibility flag and, for dates, display text. Each value getter reads
' through LKLeaveRequestModel, which is stored in the inherited LKBaseModel slot, and returns a
' fixed value in design mode or while no model is attached. Captions, visibility and formatted
' text first consult the user-level lookups (UserGetLabelDsc, UserCodeCheckVisibility,
' UserGetFormattedValue) and use built-in defaults only when those give nothing or Notspecified.
' EnsureItemLoadedAsync fetches the model through LeaveRequestProxy when the view model was
' created without one.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKLeaveRequestViewModel
    Inherits LKBaseViewModel
    Implements ILKLeaveRequestViewModel


#Region "Managed Properties"


#Region "LeaveRequestModel"
    ''' <summary>
    ''' The model lives in the inherited LKBaseModel slot rather than a field of its own, so every
    ''' getter in this class reaches it through this property.
    ''' </summary>
    Public Property LKLeaveRequestModel As LKLeaveRequestModel Implements ILKLeaveRequestViewModel.LKLeaveRequestModel
        Get
            ' CType throws InvalidCastException if LKBaseModel holds a model of another type;
            ' Nothing passes through as Nothing.
            Return CType(Me.LKBaseModel, LKLeaveRequestModel)
        End Get
        Set(ByVal value As LKLeaveRequestModel)
            Me.LKBaseModel = value
            RaisePropertyChanged("LKLeaveRequestModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design-time surfaces have no loaded data, so this guard returns a constant GUID
            ' instead of dereferencing the model; the same guard opens every value getter below.
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKLeaveRequestModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveRequest_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc fills LabelDsc and returns True when a user-specific caption exists;
            ' otherwise the language resource keyed by the field name is used, with the English
            ' text as its default.
            If Not UserGetLabelDsc("LeaveRequest", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("LeaveRequest", "Leave Request")
            End If
            Return LabelDsc
        End Get
    End Property


    Public ReadOnly Property LeaveRequest_Visible As Boolean
        Get
            ' Hide maps to False, Show and Notspecified to True and any other value to False, so
            ' the field stays visible unless a user rule hides it.
            Select Case UserCodeCheckVisibility("LeaveRequest")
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


#Region "NonWorkingTime"
    Public ReadOnly Property NonWorkingTime As Guid Implements ILKLeaveRequestViewModel.NonWorkingTime
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKLeaveRequestModel.NonWorkingTime
            End If
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("NonWorkingTime", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("NonWorkingTime", "Non Working Time")
            End If
            Return LabelDsc
        End Get
    End Property


    Public ReadOnly Property NonWorkingTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NonWorkingTime")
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


#Region "RequestDate"
    Public ReadOnly Property RequestDate As Date Implements ILKLeaveRequestViewModel.RequestDate
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                Return Me.LKLeaveRequestModel.RequestDate
            End If
        End Get
    End Property

    Public ReadOnly Property RequestDate_Formatted As String
        Get
            Dim Dsc As String = ""
            If Not UserGetFormattedValue("RequestDate", Dsc) Then
                ' Without a user format from UserGetFormattedValue, the text is a two-digit day,
                ' the UI culture's abbreviated month name and a two-digit year, joined by hyphens.
                Dsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequestDate)
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property RequestDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("RequestDate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("RequestDate", "Request Date")
            End If
            Return LabelDsc
        End Get
    End Property


    Public ReadOnly Property RequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing a Date to Nothing tests for the default Date (DateTime.MinValue),
                    ' so an unset request date hides the field while any real date, including the
                    ' design-time one, shows it.
                    If RequestDate = Nothing Then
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


#Region "Approved"
    Public ReadOnly Property Approved As Boolean Implements ILKLeaveRequestViewModel.Approved
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestModel Is Nothing Then
                ' Nothing converted to Boolean is False, so design mode and a missing model both
                ' report not approved.
                Return Nothing
            Else
                Return Me.LKLeaveRequestModel.Approved
            End If
        End Get
    End Property

    Public ReadOnly Property Approved_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Approved", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Approved", "Approved")
            End If
            Return LabelDsc
        End Get
    End Property


    Public ReadOnly Property Approved_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Approved")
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


#Region "ResponseDate"
    Public ReadOnly Property ResponseDate As Date? Implements ILKLeaveRequestViewModel.ResponseDate
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                ' The model check repeats the outer guard; only a model whose ResponseDate has a
                ' value is returned, otherwise execution falls through to Return Nothing and
                ' yields an empty nullable.
                If Me.LKLeaveRequestModel IsNot Nothing AndAlso Me.LKLeaveRequestModel.ResponseDate.HasValue Then
                    Return Me.LKLeaveRequestModel.ResponseDate
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ResponseDate_Formatted As String
        Get
            Dim Dsc As String = ""
            If Not UserGetFormattedValue("ResponseDate", Dsc) Then
                ' With no response date and no user format the text stays empty; when the value
                ' exists, String.Format receives the boxed underlying Date.
                If ResponseDate.HasValue Then
                    Dsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ResponseDate)
                End If
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ResponseDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ResponseDate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResponseDate", "Response Date")
            End If
            Return LabelDsc
        End Get
    End Property


    Public ReadOnly Property ResponseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResponseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty response date hides the field when no user rule is given.
                    If Not ResponseDate.HasValue Then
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


#Region "ResponseBy"
    Public ReadOnly Property ResponseBy As Date? Implements ILKLeaveRequestViewModel.ResponseBy
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestModel Is Nothing Then
                ' Follows the same guard and fall-through to an empty nullable as ResponseDate.
                Return CDate("01-Jan-2000")
            Else
                If Me.LKLeaveRequestModel IsNot Nothing AndAlso Me.LKLeaveRequestModel.ResponseBy.HasValue Then
                    Return Me.LKLeaveRequestModel.ResponseBy
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ResponseBy_Formatted As String
        Get
            Dim Dsc As String = ""
            If Not UserGetFormattedValue("ResponseBy", Dsc) Then
                If ResponseBy.HasValue Then
                    Dsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ResponseBy)
                End If
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ResponseBy_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ResponseBy", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResponseBy", "Response By")
            End If
            Return LabelDsc
        End Get
    End Property


    Public ReadOnly Property ResponseBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResponseBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as ResponseDate_Visible: Notspecified shows the field only when
                    ' ResponseBy has a value.
                    If Not ResponseBy.HasValue Then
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

#End Region


#Region "Interface Properties"
    ''' <summary>
    ''' Delegates to the inherited GetDisplayName, so this class adds no display text of its own.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return Me.GetDisplayName()
        End Get
    End Property
#End Region


#Region "Instance Procedures"
    Public Sub New()
        MyBase.New
    End Sub


    ''' <summary>
    ''' Loads only when no model is attached, so repeated calls cost one server round trip at most;
    ''' an existing model is kept even if its ID differs from the argument, and the parameter ID
    ''' shadows the ID property here.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If Me.LKLeaveRequestModel Is Nothing Then
            Dim Reply = Await New LeaveRequestProxy().LeaveRequestLookupItemAsync(ID)

            If Not Reply.Success Then
                ' On failure the model stays Nothing, so a later call tries again, and the proxy's
                ' error is handed back as a ServerReplyContext.
                Return Reply.ToServerReplyContext()
            Else
                ' Assigning through the property stores the model in LKBaseModel and raises
                ' PropertyChanged.
                Me.LKLeaveRequestModel = Reply.Model
            End If
        End If

        ' A fresh ServerReplyContext is returned both after a successful load and when nothing
        ' needed loading.
        Return New ServerReplyContext()
    End Function
#End Region
End Class
