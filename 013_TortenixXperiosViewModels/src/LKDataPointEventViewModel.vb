' Wraps an LKDataPointEventModel kept in the base class's LKBaseModel and exposes its fields as
' read-only properties for binding. Each field comes with a label, a visibility flag and, for
' DateTime and DataXML, a formatted string. Field values fall back to fixed defaults in design
' mode or while no model is set. Labels and formatted text first ask the base class hooks
' UserGetLabelDsc and UserGetFormattedValue, and only use the language file or standard formatting
' when those return False. Calling EnsureItemLoadedAsync fetches the model through
' DataPointEventProxy, so the real values appear only once it has succeeded or a model has been
' assigned.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


''' <summary>
''' A view model for one data point event. It holds no state of its own beyond what the base class
''' stores in LKBaseModel.
''' </summary>
Public Class LKDataPointEventViewModel
    Inherits LKBaseViewModel
    Implements ILKDataPointEventViewModel

    ''' <summary>
    ''' Nothing is set here, so LKDataPointEventModel stays Nothing until it is assigned or loaded,
    ''' and every field getter returns its fallback value until then.
    ''' </summary>
    Public Sub New()
    End Sub

#Region "Model"

    Public Property LKDataPointEventModel As LKDataPointEventModel Implements ILKDataPointEventViewModel.LKDataPointEventModel
        Get
            ' Reads the shared base model and casts it with CType, so it yields Nothing while
            ' LKBaseModel is Nothing. A base model of an incompatible type makes the cast throw
            ' InvalidCastException.
            Return CType(LKBaseModel, LKDataPointEventModel)
        End Get
        Set(value As LKDataPointEventModel)
            ' Writes through to the base class, so ID, DisplayName and the base class hooks all
            ' see the same object.
            LKBaseModel = value
            ' Only this property name is announced. The field properties below have no backing
            ' fields and recompute from the model on every get.
            Call RaisePropertyChanged("LKDataPointEventModel")
        End Set
    End Property

#End Region


#Region "Properties"

    'Standard Properties
    Public Overrides ReadOnly Property ID As Guid
        Get
            'If we are in the designer, just return empty guid
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no model loaded the ID is Guid.Empty, the same value as in design mode.
            If LKDataPointEventModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDataPointEventModel.ID
        End Get
    End Property


    '---------------------------------------------------------------------------
    '--- Standard Database Field 'DataPointEvent' property ---
    '---------------------------------------------------------------------------
    Public ReadOnly Property DataPointEvent_Label As String
        Get
            'By default, go to the language file
            Dim strText As String = ""
            ' UserGetLabelDsc fills strText and returns True when it supplies a label. Otherwise
            ' the language file entry keyed "DataPointEvent" is used, with "Data Point Event" as
            ' its default text.
            If Not UserGetLabelDsc("DataPointEvent", strText) Then strText = XperiosLanguage.GetLanguageString("DataPointEvent", "Data Point Event")
            Return strText
        End Get
    End Property
    Public ReadOnly Property DataPointEvent_Visible As Boolean
        Get
            ' The visibility mapping is: Hide gives False, Show and Notspecified give True, and
            ' any other enum value gives False.
            Dim strSetting As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DataPointEvent")
            Select Case strSetting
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

    '---------------------------------------------------------------------------
    '--- Standard Database Field 'DataPoint' property ---
    '---------------------------------------------------------------------------
    Public ReadOnly Property DataPoint As Guid Implements ILKDataPointEventViewModel.DataPoint
        Get
            'If we are in the designer, just return empty guid
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The data point reference falls back to Guid.Empty when there is no model.
            If LKDataPointEventModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDataPointEventModel.DataPoint
        End Get
    End Property
    Public ReadOnly Property DataPoint_Label As String
        Get
            'By default, go to the language file
            Dim strText As String = ""
            ' This uses the same override-then-language-file order as the other labels, keyed
            ' "DataPoint".
            If UserGetLabelDsc("DataPoint", strText) = False Then strText = XperiosLanguage.GetLanguageString("DataPoint", "Data Point")
            Return strText
        End Get
    End Property
    Public ReadOnly Property DataPoint_Visible As Boolean
        Get
            ' Unlike DateTime, DataValue and DataXML, Notspecified here shows the field whatever
            ' its value, so an empty Guid still counts as visible.
            Dim strSetting As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DataPoint")
            Select Case strSetting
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

    '---------------------------------------------------------------------------
    '--- Standard Database Field 'DateTime' property ---
    '---------------------------------------------------------------------------
    Public ReadOnly Property DateTime As Date Implements ILKDataPointEventViewModel.DateTime
        Get
            'If we are in the designer, just return a default date
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            ' With no model, the fallback is 1 January 2000, the same as the design-mode value.
            If LKDataPointEventModel Is Nothing Then Return CType("01-Jan-2000", Date)
            Return LKDataPointEventModel.DateTime
        End Get
    End Property
    Public ReadOnly Property DateTime_Formatted As String
        Get
            ' If UserGetFormattedValue gives no text, the date is formatted as dd-MMM-yy in the
            ' current UI culture. For example, 1 January 2000 gives "01-Jan-00" under an English
            ' culture.
            Dim strText As String = ""
            'By default, use the standard formatting
            If UserGetFormattedValue("DateTime", strText) = False Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateTime)
            Return strText
        End Get
    End Property
    Public ReadOnly Property DateTime_Label As String
        Get
            'By default, go to the language file
            Dim strText As String = ""
            If UserGetLabelDsc("DateTime", strText) = False Then strText = XperiosLanguage.GetLanguageString("DateTime", "Date Time")
            Return strText
        End Get
    End Property
    Public ReadOnly Property DateTime_Visible As Boolean
        Get
            Dim strSetting As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DateTime")
            Select Case strSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified hides the field only when the date equals Date.MinValue. The
                    ' no-model fallback of 1 January 2000 is not MinValue, so the field still
                    ' shows when nothing is loaded.
                    If DateTime = Date.MinValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '---------------------------------------------------------------------------
    '--- Standard Database Field 'ContactID' property ---
    '---------------------------------------------------------------------------
    Public ReadOnly Property ContactID As Guid Implements ILKDataPointEventViewModel.ContactID
        Get
            'If we are in the designer, just return empty guid
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The contact reference falls back to Guid.Empty when there is no model.
            If LKDataPointEventModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDataPointEventModel.ContactID
        End Get
    End Property
    Public ReadOnly Property ContactID_Label As String
        Get
            'By default, go to the language file
            Dim strText As String = ""
            If UserGetLabelDsc("ContactID", strText) = False Then strText = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            Return strText
        End Get
    End Property
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            ' Notspecified shows ContactID regardless of its value, the same rule as DataPoint.
            Dim strSetting As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactID")
            Select Case strSetting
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

    '---------------------------------------------------------------------------
    '--- Standard Database Field 'DataValue' property ---
    '---------------------------------------------------------------------------
    Public ReadOnly Property DataValue As Integer Implements ILKDataPointEventViewModel.DataValue
        Get
            'If we are in the designer, just return a default value
            If Bootstrapper.IsDesignMode Then Return 1
            ' The fallback is 1, not 0, so with no model DataValue_Visible under Notspecified
            ' still returns True.
            If LKDataPointEventModel Is Nothing Then Return 1
            Return LKDataPointEventModel.DataValue
        End Get
    End Property
    Public ReadOnly Property DataValue_Label As String
        Get
            'By default, go to the language file
            Dim strText As String = ""
            ' Label lookup is keyed "DataValue", with "Data Value" as the language file default.
            If UserGetLabelDsc("DataValue", strText) = False Then strText = XperiosLanguage.GetLanguageString("DataValue", "Data Value")
            Return strText
        End Get
    End Property
    Public ReadOnly Property DataValue_Visible As Boolean
        Get
            Dim strSetting As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DataValue")
            Select Case strSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, a value of exactly 0 hides the field and any other
                    ' value, including negative ones, shows it.
                    If DataValue = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '---------------------------------------------------------------------------
    '--- Standard Database Field 'DataXML' property ---
    '---------------------------------------------------------------------------
    Public ReadOnly Property DataXML As String Implements ILKDataPointEventViewModel.DataXML
        Get
            'If we are in the designer, just return a placeholder value
            If Bootstrapper.IsDesignMode Then Return "(DataXML Value)"
            ' The placeholder text is non-empty, so with no model DataXML_Visible under
            ' Notspecified returns True.
            If LKDataPointEventModel Is Nothing Then Return "(DataXML Value)"
            Return LKDataPointEventModel.DataXML
        End Get
    End Property
    Public ReadOnly Property DataXML_Formatted As String
        Get
            ' If no formatted value is supplied by the hook, the raw DataXML is passed to
            ' CoreFunctions.FormatXMLContent, which also receives the placeholder text when no
            ' model is set.
            Dim strText As String = ""
            'By default, use the standard formatting
            If UserGetFormattedValue("DataXML", strText) = False Then Return CoreFunctions.FormatXMLContent(DataXML)
            Return strText
        End Get
    End Property
    Public ReadOnly Property DataXML_Label As String
        Get
            'By default, go to the language file
            Dim strText As String = ""
            If UserGetLabelDsc("DataXML", strText) = False Then strText = XperiosLanguage.GetLanguageString("DataXML", "Data XML")
            Return strText
        End Get
    End Property
    Public ReadOnly Property DataXML_Visible As Boolean
        Get
            Dim strSetting As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DataXML")
            Select Case strSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB string equality treats Nothing as equal to "", so both a null and an
                    ' empty DataXML hide the field under Notspecified.
                    If DataXML = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    'Display name
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The display name is built by the base class, not from this model's fields.
            Return GetDisplayName()
        End Get
    End Property

    'EnsureItemsLoaded
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        'Load the parent item if necessary
        If LKDataPointEventModel Is Nothing Then
            ' A proxy is created only when no model is present. If a model is already set, the ID
            ' argument is ignored and nothing is fetched.
            Dim proxy As New DataPointEventProxy
            Dim lkModelContext As ServerLKModelReplyContext(Of LKDataPointEventModel) = Await proxy.DataPointEventLookupItemAsync(ID)
            ' On failure the proxy's reply is converted and returned. The model stays Nothing, so
            ' the fields keep their fallbacks and a later call will retry the lookup.
            If lkModelContext.Success = False Then Return lkModelContext.ToServerReplyContext
            ' Assigning through the property rather than LKBaseModel directly raises the
            ' LKDataPointEventModel change notification for bound views.
            LKDataPointEventModel = lkModelContext.Model
        End If

        ' A fresh ServerReplyContext is returned both after a successful load and when the model
        ' was already present, so callers cannot tell these two cases apart.
        Return New ServerReplyContext
    End Function


End Class
