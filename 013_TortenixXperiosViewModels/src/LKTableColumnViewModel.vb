Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class LKTableColumnViewModel
    Inherits LKBaseViewModel
    Implements ILKTableColumnViewModel


    Public Sub New()
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Typed view over the inherited LKBaseModel; there is no separate storage, so setting either
    ''' one changes what the other returns.
    ''' </summary>
    Property LKTableColumnModel As LKTableColumnModel Implements ILKTableColumnViewModel.LKTableColumnModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKTableColumnModel)
            LKBaseModel = value
            RaisePropertyChanged("LKTableColumnModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode or with no model bound, every value property returns a fixed
            ' placeholder and never touches the model.
            If Bootstrapper.IsDesignMode OrElse LKTableColumnModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKTableColumnModel.ID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the ID column
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property ColumnID_Label() As String
        Get
            Dim Dsc As String = ""
            ' A user-defined caption from UserGetLabelDsc wins. Otherwise the language string
            ' keyed by the field name is used, with the English text as its default. The same
            ' order applies to every _Label property below.
            If Not (UserGetLabelDsc("ColumnID", Dsc)) Then Dsc = XperiosLanguage.GetLanguageString("ColumnID", "Column ID")
            Return Dsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the ID Label and Text box can and should be overridden and modifed in the UserCodeCheckVisibility for the ID
    ''' </summary>
    Public ReadOnly Property ColumnID_Visible() As Boolean
        Get
            ' Hide gives False and Show gives True. AutoHide hides only string fields whose value
            ' is empty, so Guid and Byte fields such as this one stay visible. Any other result
            ' falls through to False. The same rules apply to every _Visible property below.
            Select Case UserCodeCheckVisibility("ColumnID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    Return True
            End Select
            Return False
        End Get
    End Property
    ReadOnly Property TableID As Guid Implements ILKTableColumnViewModel.TableID
        Get
            If Bootstrapper.IsDesignMode OrElse LKTableColumnModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKTableColumnModel.TableID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the TableID
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property TableID_Label() As String
        Get
            Dim Dsc As String = ""
            If Not (UserGetLabelDsc("TableID", Dsc)) Then Dsc = XperiosLanguage.GetLanguageString("TableID", "Table ID")
            Return Dsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the TableID Label and Text box can and should be overridden and modifed in the UserCodeCheckVisibility for the TableID
    ''' </summary>
    Public ReadOnly Property TableID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TableID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    Return True
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property ColumnName As String Implements ILKTableColumnViewModel.ColumnName
        Get
            If Bootstrapper.IsDesignMode OrElse LKTableColumnModel Is Nothing Then
                Return "(ColumnName Value)"
            Else
                Return LKTableColumnModel.ColumnName
            End If
        End Get

    End Property
    ''' <summary>
    ''' Label for the ColumnName
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property ColumnName_Label() As String
        Get
            Dim Dsc As String = ""
            If Not (UserGetLabelDsc("ColumnName", Dsc)) Then Dsc = XperiosLanguage.GetLanguageString("ColumnName", "Column Name")
            Return Dsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the ColumnName Label and Text box can and should be overridden and modifed in the UserCodeCheckVisibility for the ColumnName
    ''' </summary>
    Public ReadOnly Property ColumnName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ColumnName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' In Visual Basic, = treats Nothing as equal to "", so a null ColumnName is
                    ' hidden as well.
                    If ColumnName = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property ColumnFormatType As Byte Implements ILKTableColumnViewModel.ColumnFormatType
        Get
            If Bootstrapper.IsDesignMode OrElse LKTableColumnModel Is Nothing Then
                ' Byte fields return 1 as their placeholder, in design mode and when no model is
                ' bound.
                Return 1
            Else
                Return LKTableColumnModel.ColumnFormatType
            End If
        End Get

    End Property
    ''' <summary>
    ''' Label for the ColumnFormatType
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property ColumnFormatType_Label() As String
        Get
            Dim Dsc As String = ""
            If Not (UserGetLabelDsc("ColumnFormatType", Dsc)) Then Dsc = XperiosLanguage.GetLanguageString("ColumnFormatType", "Column Format Type")
            Return Dsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the ColumnFormatType Label and Text box can and should be overridden and modifed in the UserCodeCheckVisibility for the ColumnFormatType
    ''' </summary>
    Public ReadOnly Property ColumnFormatType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ColumnFormatType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    Return True
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property ColumnDisplayType As Byte Implements ILKTableColumnViewModel.ColumnDisplayType
        Get
            If Bootstrapper.IsDesignMode OrElse LKTableColumnModel Is Nothing Then
                Return 1
            Else
                Return LKTableColumnModel.ColumnDisplayType
            End If
        End Get

    End Property
    ''' <summary>
    ''' Label for the ColumnDisplayType
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property ColumnDisplayType_Label() As String
        Get
            Dim Dsc As String = ""
            If Not (UserGetLabelDsc("ColumnDisplayType", Dsc)) Then Dsc = XperiosLanguage.GetLanguageString("ColumnDisplayType", "Column Display Type")
            Return Dsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the ColumnDisplayType Label and Text box can and should be overridden and modifed in the UserCodeCheckVisibility for the ColumnDisplayType
    ''' </summary>
    Public ReadOnly Property ColumnDisplayType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ColumnDisplayType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    Return True
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property FormatString As String Implements ILKTableColumnViewModel.FormatString
        Get
            If Bootstrapper.IsDesignMode OrElse LKTableColumnModel Is Nothing Then
                Return "(FormatString Value)"
            Else
                Return LKTableColumnModel.FormatString
            End If
        End Get

    End Property
    ''' <summary>
    ''' Label for the FormatString
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property FormatString_Label() As String
        Get
            Dim Dsc As String = ""
            If Not (UserGetLabelDsc("FormatString", Dsc)) Then Dsc = XperiosLanguage.GetLanguageString("FormatString", "Format String")
            Return Dsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the FormatString Label and Text box can and should be overridden and modifed in the UserCodeCheckVisibility for the FormatString
    ''' </summary>
    Public ReadOnly Property FormatString_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FormatString")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' Nothing also compares equal to "" here, so a null FormatString is hidden.
                    If FormatString = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property ColumnLabel As String Implements ILKTableColumnViewModel.ColumnLabel
        Get
            If Bootstrapper.IsDesignMode OrElse LKTableColumnModel Is Nothing Then
                Return "(ColumnLabel Value)"
            Else
                Return LKTableColumnModel.ColumnLabel
            End If
        End Get

    End Property
    ''' <summary>
    ''' Label for the ColumnLabel
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property ColumnLabel_Label() As String
        Get
            Dim Dsc As String = ""
            If Not (UserGetLabelDsc("ColumnLabel", Dsc)) Then Dsc = XperiosLanguage.GetLanguageString("ColumnLabel", "Column Label")
            Return Dsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the ColumnLabel Label and Text box can and should be overridden and modifed in the UserCodeCheckVisibility for the ColumnLabel
    ''' </summary>
    Public ReadOnly Property ColumnLabel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ColumnLabel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    If ColumnLabel = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property ToolTipText As String Implements ILKTableColumnViewModel.ToolTipText
        Get
            If Bootstrapper.IsDesignMode OrElse LKTableColumnModel Is Nothing Then
                Return "(ToolTipText Value)"
            Else
                Return LKTableColumnModel.ToolTipText
            End If
        End Get

    End Property
    ''' <summary>
    ''' Label for the ToolTipText
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property ToolTipText_Label() As String
        Get
            Dim Dsc As String = ""
            If Not (UserGetLabelDsc("ToolTipText", Dsc)) Then Dsc = XperiosLanguage.GetLanguageString("ToolTipText", "Tool Tip Text")
            Return Dsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the ToolTipText Label and Text box can and should be overridden and modifed in the UserCodeCheckVisibility for the ToolTipText
    ''' </summary>
    Public ReadOnly Property ToolTipText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToolTipText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    If ToolTipText = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property


    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' An abbreviation from GetAbbrv takes priority. Only an empty result falls back to one
            ' built from DisplayName.
            Dim CurrAbbrv As String = GetAbbrv()
            If CurrAbbrv = "" Then CurrAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
            Return CurrAbbrv
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

#End Region

#Region "Lookup Method"


    ''' <summary>
    ''' Fetches a single column by ID and replaces the bound model with the result.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim Reply As ServerLKModelReplyContext(Of LKTableColumnModel)
        Reply = Await New TableColumnProxy().TableColumnLookupItemAsync(ID)

        ' On failure the current model is left unchanged and the server's reply is passed back.
        If Reply.Success = False Then Return Reply.ToServerReplyContext

        ' This setter itself raises a change only for LKTableColumnModel, not for each value
        ' property that reads from it.
        LKTableColumnModel = Reply.Model

        ' On success a new empty ServerReplyContext is returned, so details carried by the server
        ' reply are not passed back.
        Return New ServerReplyContext
    End Function


#End Region

End Class
