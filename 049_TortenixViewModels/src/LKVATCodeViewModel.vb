' Wraps one VAT code lookup model for binding, exposing its description, rate and archive flag,
' each with a label and a visibility flag. Every value getter returns fixed values in design mode
' or when no model is set, so bindings work before GetItem or the owning collection assigns
' LKVATCodeModel. Labels and visibility come from base-class user settings keyed by field name.
' DisplayName falls back to the description, and AbbrvDsc falls back to DisplayName.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class LKVATCodeViewModel
    Inherits LKBaseViewModel
    Implements ILKVATCodeViewModel

#Region "Properties"

    ''' <summary>
    ''' Source of every data value below; until GetItem or the owning collection assigns it, the
    ''' getters return their design-mode values.
    ''' </summary>
    Public Property LKVATCodeModel As LKVATCodeModel Implements ILKVATCodeViewModel.LKVATCodeModel

#Region "Field"

#Region "Naming"

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Returns a fixed parsed GUID instead of reading the model in design mode or when no
            ' model is assigned, so ID lookups never dereference a missing model.
            If Bootstrapper.isDesignMode OrElse LKVATCodeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") _
                Else Return LKVATCodeModel.ID
        End Get
    End Property

#End Region

#Region "VATCode"

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim LabelDescriptor As String = ""
            ' A label found through the user lookup wins; the language string for the key is used
            ' only when UserGetLabelDsc returns False.
            If Not UserGetLabelDsc("VATCode", LabelDescriptor) Then LabelDescriptor = Language.GetLanguageString("VATCode", "VATCode")
            Return LabelDescriptor
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            ' Disabled and any value not listed hide the field, while Show and Smart both display
            ' it because the VAT code has no empty-value rule.
            Select Case Me.UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "VATCodeDsc"

    Public ReadOnly Property VATCodeDsc As String Implements ILKVATCodeViewModel.VATCodeDsc
        Get
            ' Design mode and a missing model return a literal text, which is non-empty and so
            ' keeps Smart visibility on.
            If Bootstrapper.isDesignMode OrElse LKVATCodeModel Is Nothing Then Return "(VATCodeDsc Value)" _
                Else Return LKVATCodeModel.VATCodeDsc
        End Get
    End Property

    Public ReadOnly Property VATCodeDsc_Label As String
        Get
            Dim LabelDescriptor As String = ""
            If Not UserGetLabelDsc("VATCodeDsc", LabelDescriptor) Then LabelDescriptor = Language.GetLanguageString("VATCodeDsc", "VATCode")
            Return LabelDescriptor
        End Get
    End Property

    Public ReadOnly Property VATCodeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    ' Under Smart the field hides when the description is empty; in Visual Basic a
                    ' Nothing string also equals "", so a missing description from the model hides
                    ' it too.
                    If VATCodeDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "VATRate"

    Public ReadOnly Property VATRate As Single Implements ILKVATCodeViewModel.VATRate
        Get
            ' The design and no-model value is 1.0 rather than 0.0, so VATRate_Visible stays True
            ' under Smart in those cases.
            If Bootstrapper.isDesignMode OrElse LKVATCodeModel Is Nothing Then Return 1.0 _
                Else Return LKVATCodeModel.VATRate
        End Get
    End Property

    Public ReadOnly Property VATRate_Label As String
        Get
            Dim LabelDescriptor As String = ""
            If Not UserGetLabelDsc("VATRate", LabelDescriptor) Then LabelDescriptor = Language.GetLanguageString("VATRate", "VATRate")
            Return LabelDescriptor
        End Get
    End Property

    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    ' For example, a model rate of 0.0 under Smart hides the field, while the same
                    ' rate under Show still displays it.
                    If VATRate = 0.0 Then
                        Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Archive"

    ''' <summary>
    ''' The collections read this flag to leave archived items out of lookups and default selection;
    ''' it is False when no model is present.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKVATCodeModel Is Nothing Then Return False _
                Else Return LKVATCodeModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim LabelDescriptor As String = ""
            If Not UserGetLabelDsc("Archive", LabelDescriptor) Then LabelDescriptor = Language.GetLanguageString("Archive", "Archive")
            Return LabelDescriptor
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Tries the base abbreviation first; if it is empty, derives one from DisplayName, which may
    ''' itself fall back to VATCodeDsc, so an item with no custom names abbreviates its description.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim abbreviation As String = Me.GetAbbrv()
            If abbreviation = "" Then
                abbreviation = CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If
            Return abbreviation
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim value As String = Me.GetDisplayName()
            If value = "" Then
                value = Me.VATCodeDsc
            End If
            Return value
        End Get
    End Property

#End Region

#Region "Methods"

#Region "Data Access"

    ''' <summary>
    ''' Gets a single lookup item from the server
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim _VATCodeproxy As New VATCodeProxy
        Dim _serverReply As ServerLKModelReplyContext(Of LKVATCodeModel) = Await _VATCodeproxy.VATCodeLookupItemAsync(ID, False)
        ' On failure the reply is converted and returned before the model is assigned, so the
        ' previously loaded LKVATCodeModel stays in place; only a successful lookup replaces it.
        If _serverReply.Success = False Then Return _serverReply.ToServerReplyContext
        Me.LKVATCodeModel = _serverReply.Model
        Return New ServerReplyContext

    End Function

#End Region

#End Region

End Class
