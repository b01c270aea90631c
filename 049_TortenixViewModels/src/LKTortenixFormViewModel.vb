' Reads a single form entry's values from its model and adds, for each field, a label and a
' visibility flag. Value properties return placeholders in design mode or when no model is set, so
' bindings work before GetItem or a collection assigns the model. Labels come from
' UserGetLabelDsc, with GetLanguageString as the fallback. Visibility comes from
' UserCodeCheckVisibility, and the two text fields also hide themselves when empty. DisplayName
' and AbbrvDsc both fall back to TortenixFormDsc when no custom value exists.
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

''' <summary>
''' One form entry wrapping LKTortenixFormModel. It adds a label and a visibility flag for each
''' field the user interface shows.
''' </summary>
Public Class LKTortenixFormViewModel
    Inherits LKBaseViewModel
    Implements ILKTortenixFormViewModel

#Region "Properties"
    ''' <summary>
    ''' Assigned by the owning collection during loading or by GetItem, and may be Nothing; each
    ''' value property below checks for that before reading it.
    ''' </summary>
    Public Property LKTortenixFormModel As LKTortenixFormModel Implements ILKTortenixFormViewModel.LKTortenixFormModel

#Region "Field Properties"
#Region "ID"
    ''' <summary>
    ''' In design mode or without a model, a fixed parsed Guid is returned, so the property never
    ''' reads a Nothing model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode = True OrElse LKTortenixFormModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKTortenixFormModel.ID
        End Get
    End Property
#End Region

#Region "TortenixForm_Label"
    Public ReadOnly Property TortenixForm_Label() As String
        Get
            Dim lDefault As String = ""
            ' When UserGetLabelDsc returns False, the label falls back to GetLanguageString for
            ' the same key; otherwise the property returns whatever UserGetLabelDsc left in
            ' lDefault.
            If UserGetLabelDsc("TortenixForm", lDefault) = False Then
                lDefault = GetLanguageString("TortenixForm", "Tortenix Form")
            End If
            Return lDefault
        End Get
    End Property
#End Region
#Region "TortenixForm_Visible"
    Public ReadOnly Property TortenixForm_Visible As Boolean
        Get
            ' Only TrueNoOverride and NotSet show the field, and any other visibility value hides
            ' it, so this field is visible by default even though it has no value check.
            Select Case UserCodeCheckVisibility("TortenixForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseNoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueNoOverride
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "TortenixFormDsc"
    Public ReadOnly Property TortenixFormDsc As String Implements ILKTortenixFormViewModel.TortenixFormDsc
        Get
            If Bootstrapper.isDesignMode = True OrElse LKTortenixFormModel Is Nothing Then
                Return "(TortenixFormDsc Value)"
            End If
            Return LKTortenixFormModel.TortenixFormDsc
        End Get
    End Property
#End Region
#Region "TortenixFormDsc_Label"
    Public ReadOnly Property TortenixFormDsc_Label() As String
        Get
            Dim lDefault As String = ""
            ' The fallback text is the same as for TortenixForm_Label, so both fields show the
            ' same default label.
            If UserGetLabelDsc("TortenixFormDsc", lDefault) = False Then
                lDefault = GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If
            Return lDefault
        End Get
    End Property
#End Region
#Region "TortenixFormDsc_Visible"
    Public ReadOnly Property TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseNoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueNoOverride
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' With no explicit setting, the field shows only when it has text. VB's "="
                    ' treats a Nothing string as "", so a missing description also hides it, while
                    ' the design-mode placeholder text keeps it visible.
                    If TortenixFormDsc = "" Then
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

#Region "TortenixFormCSS"
    Public ReadOnly Property TortenixFormCSS As String Implements ILKTortenixFormViewModel.TortenixFormCSS
        Get
            If Bootstrapper.isDesignMode = True OrElse LKTortenixFormModel Is Nothing Then
                Return "(TortenixFormCSS Value)"
            End If
            Return LKTortenixFormModel.TortenixFormCSS
        End Get
    End Property
#End Region
#Region "TortenixFormCSS_Label"
    Public ReadOnly Property TortenixFormCSS_Label() As String
        Get
            Dim lDefault As String = ""
            If UserGetLabelDsc("TortenixFormCSS", lDefault) = False Then
                lDefault = GetLanguageString("TortenixFormCSS", "Tortenix Form CSS")
            End If
            Return lDefault
        End Get
    End Property
#End Region
#Region "TortenixFormCSS_Visible"
    Public ReadOnly Property TortenixFormCSS_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormCSS")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseNoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueNoOverride
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' Same rule as TortenixFormDsc_Visible: empty or Nothing CSS text hides the
                    ' field unless visibility is set explicitly.
                    If TortenixFormCSS = "" Then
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

#Region "Archive"
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Without a model, the entry counts as not archived, so collection filters that drop
            ' archived entries keep it.
            If Bootstrapper.isDesignMode = True OrElse LKTortenixFormModel Is Nothing Then
                Return False
            End If
            Return LKTortenixFormModel.Archive
        End Get
    End Property
#End Region
#Region "Archive_Label"
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim lDefault As String = ""
            If UserGetLabelDsc("Archive", lDefault) = False Then
                lDefault = GetLanguageString("Archive", "Archive")
            End If
            Return lDefault
        End Get
    End Property
#End Region
#Region "Archive_Visible"
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' Archive uses the default-visible rule; the empty-text check applies only to the two
            ' string fields.
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseNoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueNoOverride
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#End Region

#Region "Overriden functions"
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' A custom abbreviation from GetAbbrv takes precedence. If it is empty, one is derived
            ' from DisplayName, which may itself come from TortenixFormDsc.
            Dim Abbrv As String = GetAbbrv()
            If Abbrv = "" Then
                Abbrv = GetAbbreviation(DisplayName)
            End If
            Return Abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim tDisplayName = GetDisplayName()
            ' An empty custom display name falls back to TortenixFormDsc.
            If tDisplayName = "" Then
                tDisplayName = TortenixFormDsc
            End If
            Return tDisplayName
        End Get
    End Property
#End Region

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Replaces LKTortenixFormModel only when the lookup succeeds. On failure the model is left
    ''' unchanged and the proxy's reply is converted and returned. On success a new
    ''' ServerReplyContext is returned instead of the proxy reply.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim TortenixFormProxy As New DataProxy.TortenixFormProxy
        Dim vmReplyCOntext = Await TortenixFormProxy.TortenixFormLookupItemAsync(ID, False)
        If vmReplyCOntext.Success = False Then
            Return vmReplyCOntext.ToServerReplyContext
        End If
        Me.LKTortenixFormModel = vmReplyCOntext.Model
        Return New ServerReplyContext
    End Function

#End Region

End Class
