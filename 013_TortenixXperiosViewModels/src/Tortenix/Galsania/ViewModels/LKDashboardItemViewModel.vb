' Presents one dashboard item record to bound views. Every value getter reads through the typed
' LKDashboardItemModel, which is the inherited LKBaseModel cast to LKDashboardItemModel, and falls
' back to fixed placeholders in design mode or before a model is assigned. Each field also has a
' _Label getter and a _Visible getter. The _Label getter asks the UserGetLabelDsc hook first and
' otherwise looks the text up in GalsaniaLanguage with an English default. The _Visible getter
' maps the UserCodeCheckVisibility answer for a string key to a Boolean. The two axis operators
' also get _Formatted text and per-option visibility flags, and EnsureItemLoadedAsync fills the
' model through DashboardItemProxy when none is set.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.DataProxy
Imports Tortenix.Galsania.Models

Namespace Global.Tortenix.Xperios.ViewModels
''' <summary>
''' Builds on LKBaseViewModel's LKBaseModel storage and overrides its ID, Archive and DisplayName;
''' members marked Implements make up the ILKDashboardItemViewModel surface.
''' </summary>
Public Class LKDashboardItemViewModel
    Inherits LKBaseViewModel
    Implements ILKDashboardItemViewModel

    '------------------------------------------------------------------------------------------------------------
    '                                              External Properties
    '------------------------------------------------------------------------------------------------------------
    Public Property LKDashboardItemModel As LKDashboardItemModel Implements ILKDashboardItemViewModel.LKDashboardItemModel
        Get
            ' The model lives in the inherited LKBaseModel slot. CType throws InvalidCastException
            ' if that slot holds an object that is not an LKDashboardItemModel, while Nothing
            ' passes through as Nothing, which every value getter below tests for.
            Return CType(LKBaseModel, LKDashboardItemModel)
        End Get
        Set(value As LKDashboardItemModel)
            LKBaseModel = value
            ' Only the name LKDashboardItemModel is raised by this setter, although every value
            ' getter in the class reads through this property.
            RaisePropertyChanged("LKDashboardItemModel")
        End Set
    End Property

    ' Standard Properties
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' OrElse short-circuits, so in design mode the model is never read. The same guard
            ' fronts each value getter, so a designer or an unloaded view model gets a placeholder
            ' instead of a NullReferenceException.
            If Bootstrapper.IsDesignMode OrElse
                   LKDashboardItemModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDashboardItemModel.ID
            End If
        End Get
    End Property

    ' Local Column Properties
    Public ReadOnly Property DashboardItem_Label As String
        Get
            Dim reply As String = ""
            ' The hook is tried first with the field key; when it returns True, reply is returned
            ' as the hook left it. Otherwise the language table is queried with the same key and
            ' the English text as default. Every other _Label getter follows this pattern with its
            ' own key and default.
            If Not UserGetLabelDsc("DashboardItem", reply) Then
                reply = GalsaniaLanguage.GetLanguageString("DashboardItem", "Dashboard Item")
            End If
            Return reply
        End Get
    End Property
    Public ReadOnly Property DashboardItem_Visible As Boolean
        Get
            ' Hide gives False, Show and Notspecified give True, and any other enum value falls to
            ' Case Else and hides the field.
            Select Case UserCodeCheckVisibility("DashboardItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DashboardItemDsc As String Implements ILKDashboardItemViewModel.DashboardItemDsc
        Get
            If Bootstrapper.IsDesignMode OrElse
                   LKDashboardItemModel Is Nothing Then
                ' Design-time placeholder built from the field name, so a designer shows the text
                ' (DashboardItemDsc Value).
                Return "(" + "DashboardItemDsc" + " " + "Value" + ")"
            Else
                Return LKDashboardItemModel.DashboardItemDsc
            End If
        End Get
    End Property
    Public ReadOnly Property DashboardItemDsc_Label As String
        Get
            Dim reply As String = ""
            If Not UserGetLabelDsc("DashboardItemDsc", reply) Then
                reply = GalsaniaLanguage.GetLanguageString("DashboardItemDsc", "Dashboard Item")
            End If
            Return reply
        End Get
    End Property
    Public ReadOnly Property DashboardItemDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DashboardItemDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no rule set, visibility follows the data: an empty description hides the
                ' field. VB string = treats Nothing as equal to "", so a model whose
                ' DashboardItemDsc is Nothing is hidden too. In design mode the placeholder is
                ' non-empty, so the field shows.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If DashboardItemDsc = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property QueryID As Guid Implements ILKDashboardItemViewModel.QueryID
        Get
            If Bootstrapper.IsDesignMode OrElse
                   LKDashboardItemModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDashboardItemModel.QueryID
            End If
        End Get
    End Property
    Public ReadOnly Property QueryID_Label As String
        Get
            Dim reply As String = ""
            If Not UserGetLabelDsc("QueryID", reply) Then
                reply = GalsaniaLanguage.GetLanguageString("QueryID", "Query ID")
            End If
            Return reply
        End Get
    End Property
    Public ReadOnly Property QueryID_Visible As Boolean
        Get
            ' Unlike the text fields, QueryID stays visible under Notspecified whatever its value,
            ' since no value test is made here.
            Select Case UserCodeCheckVisibility("QueryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property XAxisOperator As Integer Implements ILKDashboardItemViewModel.XAxisOperator
        Get
            If Bootstrapper.IsDesignMode OrElse
                   LKDashboardItemModel Is Nothing Then
                ' Design-time and unloaded value is 0; XAxisOperator_Formatted and
                ' XAxisOperator_Visible treat it like any other Integer, matching it against the
                ' enum members.
                Return 0
            Else
                Return LKDashboardItemModel.XAxisOperator
            End If
        End Get
    End Property
    Public ReadOnly Property XAxisOperator_Formatted As String
        Get
            Dim reply As String = ""
            ' The formatting hook gets first say. The final Return reply is reached only when the
            ' hook returns True, because every branch of the Select below returns directly.
            If Not UserGetFormattedValue("XAxisOperator", reply) Then
                ' XAxisOperator is a plain Integer. Any value that matches none of the five enum
                ' members formats as "". The names here are fixed literals and are not looked up
                ' through GalsaniaLanguage.
                Select Case XAxisOperator
                    ' Example: an XAxisOperator equal to the Sum member compares unequal to None,
                    ' then equal to Sum, and yields the literal "Sum".
                    Case TortenixCoreEnums.DashboardItemXAxisOperatorEnum.None : Return "None"
                    Case TortenixCoreEnums.DashboardItemXAxisOperatorEnum.Sum : Return "Sum"
                    Case TortenixCoreEnums.DashboardItemXAxisOperatorEnum.Count : Return "Count"
                    Case TortenixCoreEnums.DashboardItemXAxisOperatorEnum.Month : Return "Month"
                    Case TortenixCoreEnums.DashboardItemXAxisOperatorEnum.Day : Return "Day"
                    Case Else : Return ""
                End Select
            End If
            Return reply
        End Get
    End Property
    Public ReadOnly Property XAxisOperator_Label As String
        Get
            Dim reply As String = ""
            If Not UserGetLabelDsc("XAxisOperator", reply) Then
                reply = GalsaniaLanguage.GetLanguageString("XAxisOperator", "XAxis Operator")
            End If
            Return reply
        End Get
    End Property
    Public ReadOnly Property XAxisOperator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("XAxisOperator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no rule set, the operator row is hidden when the operator equals the None
                ' member and shown for any other value, including values outside the enum; Hide
                ' and Show still take precedence.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If XAxisOperator = TortenixCoreEnums.DashboardItemXAxisOperatorEnum.None Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property XAxisOperator_None_Visible As Boolean
        Get
            ' Each operator option has its own key, XAxisOperator_ plus the option name. These
            ' flags ignore the current XAxisOperator value and default to visible when no rule is
            ' set.
            Select Case UserCodeCheckVisibility("XAxisOperator_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property XAxisOperator_Sum_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("XAxisOperator_Sum")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property XAxisOperator_Count_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("XAxisOperator_Count")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property XAxisOperator_Month_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("XAxisOperator_Month")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property XAxisOperator_Day_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("XAxisOperator_Day")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property XAxisColumn As String Implements ILKDashboardItemViewModel.XAxisColumn
        Get
            If Bootstrapper.IsDesignMode OrElse
                   LKDashboardItemModel Is Nothing Then
                Return "(" + "XAxisColumn" + " " + "Value" + ")"
            Else
                Return LKDashboardItemModel.XAxisColumn
            End If
        End Get
    End Property
    Public ReadOnly Property XAxisColumn_Label As String
        Get
            Dim reply As String = ""
            If Not UserGetLabelDsc("XAxisColumn", reply) Then
                reply = GalsaniaLanguage.GetLanguageString("XAxisColumn", "XAxis Column")
            End If
            Return reply
        End Get
    End Property
    Public ReadOnly Property XAxisColumn_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("XAxisColumn")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Same data-driven default as DashboardItemDsc_Visible: an empty or Nothing column
                ' name hides the field unless a Show rule applies.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If XAxisColumn = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property YAxisOperator As Integer Implements ILKDashboardItemViewModel.YAxisOperator
        Get
            If Bootstrapper.IsDesignMode OrElse
                   LKDashboardItemModel Is Nothing Then
                Return 0
            Else
                Return LKDashboardItemModel.YAxisOperator
            End If
        End Get
    End Property
    Public ReadOnly Property YAxisOperator_Formatted As String
        Get
            Dim reply As String = ""
            ' Mirrors XAxisOperator_Formatted but compares against DashboardItemYAxisOperatorEnum;
            ' a value outside its five members formats as "", and the literals are not localized.
            If Not UserGetFormattedValue("YAxisOperator", reply) Then
                Select Case YAxisOperator
                    Case TortenixCoreEnums.DashboardItemYAxisOperatorEnum.None : Return "None"
                    Case TortenixCoreEnums.DashboardItemYAxisOperatorEnum.Sum : Return "Sum"
                    Case TortenixCoreEnums.DashboardItemYAxisOperatorEnum.Count : Return "Count"
                    Case TortenixCoreEnums.DashboardItemYAxisOperatorEnum.Month : Return "Month"
                    Case TortenixCoreEnums.DashboardItemYAxisOperatorEnum.Day : Return "Day"
                    Case Else : Return ""
                End Select
            End If
            Return reply
        End Get
    End Property
    Public ReadOnly Property YAxisOperator_Label As String
        Get
            Dim reply As String = ""
            If Not UserGetLabelDsc("YAxisOperator", reply) Then
                reply = GalsaniaLanguage.GetLanguageString("YAxisOperator", "YAxis Operator")
            End If
            Return reply
        End Get
    End Property
    Public ReadOnly Property YAxisOperator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YAxisOperator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Hidden by default when the Y operator equals the None member of
                ' DashboardItemYAxisOperatorEnum, otherwise shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If YAxisOperator = TortenixCoreEnums.DashboardItemYAxisOperatorEnum.None Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property YAxisOperator_None_Visible As Boolean
        Get
            ' Per-option key for the Y axis, formed as YAxisOperator_ plus the option name;
            ' independent of the current YAxisOperator value.
            Select Case UserCodeCheckVisibility("YAxisOperator_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property YAxisOperator_Sum_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YAxisOperator_Sum")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property YAxisOperator_Count_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YAxisOperator_Count")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property YAxisOperator_Month_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YAxisOperator_Month")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property YAxisOperator_Day_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YAxisOperator_Day")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property YAxisColumn As String Implements ILKDashboardItemViewModel.YAxisColumn
        Get
            If Bootstrapper.IsDesignMode OrElse
                   LKDashboardItemModel Is Nothing Then
                Return "(" + "YAxisColumn" + " " + "Value" + ")"
            Else
                Return LKDashboardItemModel.YAxisColumn
            End If
        End Get
    End Property
    Public ReadOnly Property YAxisColumn_Label As String
        Get
            Dim reply As String = ""
            If Not UserGetLabelDsc("YAxisColumn", reply) Then
                reply = GalsaniaLanguage.GetLanguageString("YAxisColumn", "YAxis Column")
            End If
            Return reply
        End Get
    End Property
    Public ReadOnly Property YAxisColumn_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YAxisColumn")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' An empty or Nothing Y column hides the field when no rule is set, as with
                ' XAxisColumn_Visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If YAxisColumn = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Overrides the base Archive flag with the model's value; unloaded or design-time items report
    ''' False.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse
                   LKDashboardItemModel Is Nothing Then
                Return False
            Else
                Return LKDashboardItemModel.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim reply As String = ""
            If Not UserGetLabelDsc("Archive", reply) Then
                reply = GalsaniaLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return reply
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The base GetDisplayName result is preferred. An empty result, or Nothing, which VB =
            ' also treats as empty, falls back to DashboardItemDsc, which is itself the design
            ' placeholder when no model is loaded.
            Dim dn As String = GetDisplayName()
            If dn = "" Then
                dn = DashboardItemDsc
            End If
            Return dn
        End Get
    End Property

    '------------------------------------------------------------------------------------------------------------
    '                                              DataModel Functions
    '------------------------------------------------------------------------------------------------------------

    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' Loads at most once: if any model is already assigned, no lookup is made and the ID
        ' argument is not compared with the loaded item's ID.
        If LKDashboardItemModel Is Nothing Then
            Dim proxy As New DashboardItemProxy
            ' The ID parameter shadows the ID property inside this method, so the lookup uses the
            ' caller's value.
            Dim reply As ServerLKModelReplyContext(Of LKDashboardItemModel) = Await proxy.DashboardItemLookupItemAsync(ID)
            ' On failure the server reply is converted and returned while the model stays Nothing,
            ' so the getters keep their placeholders and a later call tries the lookup again.
            If Not reply.Success Then
                Return reply.ToServerReplyContext
            End If
            ' Assigning through the property stores the model into LKBaseModel and raises the
            ' change notification for LKDashboardItemModel.
            LKDashboardItemModel = reply.Model
        End If
        ' A new ServerReplyContext is returned both after a successful load and when a model was
        ' already present, so callers cannot tell these two cases apart from the result.
        Return New ServerReplyContext
    End Function
    '------------------------------------------------------------------------------------------------------------

End Class
End Namespace
