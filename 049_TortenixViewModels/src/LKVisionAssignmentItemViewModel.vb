' Wraps one LKVisionAssignmentItemModel for display, and pairs each model field with a _Label, a
' _Visible and sometimes a _Formatted property that a view can bind to. Every value getter reads
' straight from LKVisionAssignmentItemModel. When Bootstrapper.isDesignMode is set or no model is
' loaded, it returns a fixed value instead, so bindings work before GetItem has run. Labels,
' visibility and formatting first ask the base class hooks UserGetLabelDsc,
' UserCodeCheckVisibility and UserGetFormattedValue, and use built-in defaults when those hooks
' supply nothing. GetItem fills the model by fetching it through VisionAssignmentItemProxy.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKVisionAssignmentItemViewModel
    Inherits LKBaseViewModel
    Implements ILKVisionAssignmentItemViewModel

#Region "Constructors"

    Public Sub New()
        MyBase.New()

    End Sub

#End Region 'Constructors

#Region "Model"

    ''' <summary>
    ''' Source of every value property below; it stays Nothing until GetItem succeeds or a caller
    ''' assigns it.
    ''' </summary>
    Public Property LKVisionAssignmentItemModel As LKVisionAssignmentItemModel Implements ILKVisionAssignmentItemViewModel.LKVisionAssignmentItemModel

#End Region 'Model

#Region "Properties"

    Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested before the model, so a designer never reads model data; both
            ' fallback cases return the same fixed Guid.
            If Bootstrapper.isDesignMode OrElse LKVisionAssignmentItemModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionAssignmentItemModel.ID
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_Label As String
        Get
            Dim ReturnValue As String = ""

            ' When UserGetLabelDsc returns True, the text it leaves in ReturnValue is used; only
            ' on False is the localized string looked up, with the English text passed as the
            ' default.
            If Not UserGetLabelDsc("VisionAssignmentItem", ReturnValue) Then
                ReturnValue = Language.GetLanguageString("VisionAssignmentItem", "Vision Assignment Item")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_Visible As Boolean
        Get
            ' Maps the visibility hook to a Boolean: Hide gives False, Show and InheritShow give
            ' True, and any other value gives False.
            Select Case UserCodeCheckVisibility("VisionAssignmentItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritShow
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionAssignment As Guid Implements ILKVisionAssignmentItemViewModel.VisionAssignment
        Get
            ' Same fallback as ID, so design mode and an unloaded item return identical Guids for
            ' both properties.
            If Bootstrapper.isDesignMode OrElse LKVisionAssignmentItemModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionAssignmentItemModel.VisionAssignment
        End Get
    End Property

    Public ReadOnly Property VisionAssignment_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("VisionAssignment", ReturnValue) Then
                ReturnValue = Language.GetLanguageString("VisionAssignment", "Vision Assignment")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property VisionAssignment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAssignment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritShow
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem As Guid Implements ILKVisionAssignmentItemViewModel.VisionWorkflowItem
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionAssignmentItemModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionAssignmentItemModel.VisionWorkflowItem
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("VisionWorkflowItem", ReturnValue) Then
                ReturnValue = Language.GetLanguageString("VisionWorkflowItem", "Vision Workflow Item")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritShow
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TortenixFormXML As String Implements ILKVisionAssignmentItemViewModel.TortenixFormXML
        Get
            ' The fallback text also flows into TortenixFormXML_Formatted and
            ' TortenixFormXML_Visible in design mode.
            If Bootstrapper.isDesignMode OrElse LKVisionAssignmentItemModel Is Nothing Then Return "(TortenixFormXML Value)"
            Return LKVisionAssignmentItemModel.TortenixFormXML
        End Get
    End Property

    Public ReadOnly Property TortenixFormXML_Formatted As String
        Get
            Dim ReturnValue As String = ""

            ' A custom formatter supplied through UserGetFormattedValue wins; otherwise the raw
            ' XML is passed through CoreFunctions.FormatXMLContent.
            If Not UserGetFormattedValue("TortenixFormXML", ReturnValue) Then
                ReturnValue = CoreFunctions.FormatXMLContent(TortenixFormXML)
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property TortenixFormXML_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("TortenixFormXML", ReturnValue) Then
                ReturnValue = Language.GetLanguageString("TortenixFormXML", "Tortenix Form XML")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property TortenixFormXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritShow
                    ' Under InheritShow the field shows only when it has text; in VB the = "" test
                    ' is also True for Nothing, so a missing value hides it too.
                    If TortenixFormXML = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Venue As String Implements ILKVisionAssignmentItemViewModel.Venue
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionAssignmentItemModel Is Nothing Then Return "(Venue Value)"
            Return LKVisionAssignmentItemModel.Venue
        End Get
    End Property

    Public ReadOnly Property Venue_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("Venue", ReturnValue) Then
                ReturnValue = Language.GetLanguageString("Venue", "Venue")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Venue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Venue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritShow
                    ' Same rule as TortenixFormXML_Visible: InheritShow hides an empty or Nothing
                    ' venue, while Show displays it regardless.
                    If Venue = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Complete As Boolean Implements ILKVisionAssignmentItemViewModel.Complete
        Get
            ' With no model, the item reads as not complete.
            If Bootstrapper.isDesignMode OrElse LKVisionAssignmentItemModel Is Nothing Then Return False
            Return LKVisionAssignmentItemModel.Complete
        End Get
    End Property

    Public ReadOnly Property Complete_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("Complete", ReturnValue) Then
                ReturnValue = Language.GetLanguageString("Complete", "Complete")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Complete_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Complete")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritShow
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AssignmentDate As DateTime? Implements ILKVisionAssignmentItemViewModel.AssignmentDate
        Get
            ' Design mode and a missing model give a fixed date, but a loaded model with no date
            ' gives Nothing. AssignmentDate_Formatted turns that Nothing into an empty string, and
            ' AssignmentDate_Visible hides it under InheritShow.
            If Bootstrapper.isDesignMode OrElse LKVisionAssignmentItemModel Is Nothing Then Return CDate("01-Jan-2000")
            If LKVisionAssignmentItemModel.AssignmentDate.HasValue Then
                Return LKVisionAssignmentItemModel.AssignmentDate.Value
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AssignmentDate_Formatted As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetFormattedValue("AssignmentDate", ReturnValue) Then
                If AssignmentDate.HasValue Then
                    ' Without a custom format, the date is written as two-digit day, abbreviated
                    ' month name and two-digit year in the current UI culture, so month names
                    ' follow the user's language; a missing date leaves the empty string.
                    ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AssignmentDate)
                End If
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AssignmentDate_Label As String
        Get
            Dim ReturnValue As String = ""

            If Not UserGetLabelDsc("AssignmentDate", ReturnValue) Then
                ReturnValue = Language.GetLanguageString("AssignmentDate", "Assignment Date")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AssignmentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignmentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritShow
                    ' InheritShow depends on the value here: an item with no assignment date is
                    ' hidden.
                    If Not AssignmentDate.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim ReturnValue As String = GetAbbrv()
            ' An empty abbreviation from GetAbbrv falls back to one derived from DisplayName.
            If ReturnValue = "" Then ReturnValue = CoreFunctions.GetAbbreviation(DisplayName)
            Return ReturnValue
        End Get
    End Property

    Overrides ReadOnly Property DisplayName As String
        Get
            Dim ReturnValue As String = GetDisplayName()
            Return ReturnValue
        End Get
    End Property

#End Region ' Properties

#Region "Functions"

    ''' <summary>
    ''' Fetches one item by ID and stores it as the model. On failure, the proxy result is converted
    ''' with ToServerReplyContext and returned, and any model already held stays in place. On
    ''' success, a new ServerReplyContext is returned.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        Dim VisionAssignmentItemProxy = New VisionAssignmentItemProxy

        Dim ReturnModel = Await VisionAssignmentItemProxy.VisionAssignmentItemLookupItemAsync(ID, False)
        If Not ReturnModel.Success Then
            Return ReturnModel.ToServerReplyContext
        Else
            LKVisionAssignmentItemModel = ReturnModel.Model
        End If
        Return New ServerReplyContext
    End Function

#End Region ' Functions

End Class
