' Exposes one remission lookup record to the UI, with each field as a raw value plus _Label and
' _Visible companions and, for the type and value, a _Formatted text. Raw values are read from
' LKRemissionModel, and fixed sample values are returned in design mode or before a model is
' attached. Label, visibility and formatting first ask the base-class hooks UserGetLabelDsc,
' UserCodeCheckVisibility and UserGetFormattedValue, and use the built-in defaults only when the
' hook returns False. GetItem loads the model through RemissionProxy; after that every property
' reflects the loaded record.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

Public Class LKRemissionViewModel
    Inherits LKBaseViewModel
    Implements ILKRemissionViewModel

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A fixed placeholder ID is returned in design mode or while no model is set, so bindings read
    ''' before GetItem or assignment do not dereference Nothing.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKRemissionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKRemissionModel.ID
        End Get
    End Property

    Public ReadOnly Property Remission_Label As String
        Get
            Dim Label As String = ""
            ' The hook gets first say; only when it returns False is the language lookup used,
            ' with the key and the English text passed as arguments.
            If UserGetLabelDsc("Remission", Label) = False Then
                'We are returning the GlobalObjectName and the Actual Type Name
                Label = Language.GetLanguageString("Remission", "Remission")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Remission_Visible As Boolean
        Get
            ' Hidden maps to False, Visible and Conditional both to True, and any other value to
            ' False; unlike the other fields, Conditional here has no value check.
            Select Case UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionDsc As String Implements ILKRemissionViewModel.RemissionDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKRemissionModel Is Nothing Then Return "(RemissionDsc Value)"
            Return LKRemissionModel.RemissionDsc
        End Get
    End Property

    Public ReadOnly Property RemissionDsc_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("RemissionDsc", Label) = False Then
                'We are returning the GlobalObjectName and the Actual Type Name
                Label = Language.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property RemissionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Under Conditional the description field is hidden when it is empty, e.g.
                    ' RemissionDsc "" gives False.
                    If RemissionDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionType As String Implements ILKRemissionViewModel.RemissionType
        Get
            ' The design-mode sample "P" makes the designer show "Percentage Remission" in
            ' RemissionType_Formatted.
            If Bootstrapper.isDesignMode OrElse LKRemissionModel Is Nothing Then Return "P"
            Return LKRemissionModel.RemissionType
        End Get
    End Property

    Public ReadOnly Property RemissionType_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("RemissionType", Result) = False Then
                ' Maps the one-letter code to text: "P" gives "Percentage Remission", "V" gives
                ' "Value Remission", and Nothing, "" or any other code gives "".
                Select Case RemissionType
                    Case Nothing
                        Result = ""
                    Case "P"
                        Result = "Percentage Remission"
                    Case "V"
                        Result = "Value Remission"
                    Case Else
                        Result = ""
                End Select
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property RemissionType_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("RemissionType", Label) = False Then
                'We are returning the GlobalObjectName and the Actual Type Name
                Label = Language.GetLanguageString("RemissionType", "Remission Type")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property RemissionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If RemissionType = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionValue As Decimal Implements ILKRemissionViewModel.RemissionValue
        Get
            ' The design-mode sample 1 is nonzero, so RemissionValue_Visible stays True under
            ' Conditional in the designer.
            If Bootstrapper.isDesignMode OrElse LKRemissionModel Is Nothing Then Return 1
            Return LKRemissionModel.RemissionValue
        End Get
    End Property

    Public ReadOnly Property RemissionValue_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("RemissionValue", Result) = False Then
                ' The "c" format uses the current culture's currency pattern, e.g. 12.5 becomes
                ' "$12.50" under en-US; it is applied whatever RemissionType is.
                Result = String.Format("{0:c}", RemissionValue)
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property RemissionValue_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("RemissionValue", Label) = False Then
                'We are returning the GlobalObjectName and the Actual Type Name
                Label = Language.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Under Conditional a zero amount hides the field, e.g. 0 gives False and 0.01
                    ' gives True.
                    If RemissionValue = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overloads Overrides ReadOnly Property Archive As Boolean
        Get
            ' Without a model the item reports not archived, so the collection's archive filter
            ' keeps it.
            If Bootstrapper.isDesignMode OrElse LKRemissionModel Is Nothing Then Return False
            Return LKRemissionModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Archive", Label) = False Then
                'We are returning the GlobalObjectName and the Actual Type Name
                Label = Language.GetLanguageString("Archive", "Archive")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' A non-empty result from GetAbbrv wins; otherwise the abbreviation is derived from
            ' DisplayName, which may itself fall back to RemissionDsc.
            Dim _abbrv As String = GetAbbrv()
            If _abbrv = "" Then
                _abbrv = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return _abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' When GetDisplayName returns "", the description is used, which in design mode is
            ' "(RemissionDsc Value)".
            Dim _Displayname As String = GetDisplayName()
            If _Displayname = "" Then
                _Displayname = Me.RemissionDsc
            End If
            Return _Displayname
        End Get
    End Property

#Region "Server Code Access Functions"

    ''' <summary>
    ''' On success the fetched model replaces LKRemissionModel and a new ServerReplyContext is
    ''' returned; on failure the current model is left unchanged and the failed reply is converted
    ''' for the caller.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim _RemissionProxy As New RemissionProxy
        Dim _GetReply As ServerLKModelReplyContext(Of LKRemissionModel) = Await _RemissionProxy.RemissionLookupItemAsync(ID, False)
        If _GetReply.Success Then
            Me.LKRemissionModel = _GetReply.Model
            Return New ServerReplyContext
        Else
            Return _GetReply.ToServerReplyContext
        End If
    End Function

#End Region

#Region "LK Model"
    ''' <summary>
    ''' Holds the record every value property reads; it stays Nothing until GetItem or the
    ''' collection loader sets it, which is why each getter checks for Nothing.
    ''' </summary>
    Public Property LKRemissionModel As LKRemissionModel Implements ILKRemissionViewModel.LKRemissionModel

#End Region

End Class
