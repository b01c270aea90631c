' Wraps a single teacher pay scale lookup record so that the UI can bind to it, and reads every
' value from the model held in the base class's LKBaseModel. Each data field comes in a group of
' up to four properties: a raw value, an optional formatted text, a label and a visibility flag.
' Labels and visibility are first resolved through the user field-management hooks and only then
' fall back to language strings or defaults. EnsureItemLoadedAsync fills the model from the pay
' scale proxy when none is set yet, so it must finish before the data properties return real
' values.
Option Strict Off
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


''' <summary>
''' Repräsentiert eine Gehaltsstufe des Lehrers
''' </summary>
Public Class LKTeacherPayScaleViewModel
    Inherits LKBaseViewModel
    Implements ILKTeacherPayScaleViewModel

    Public Property LKTeacherPayScaleModel As LKTeacherPayScaleModel Implements ILKTeacherPayScaleViewModel.LKTeacherPayScaleModel
        Get
            ' The typed property is only a view onto LKBaseModel from the base class; setting
            ' either one changes what the other returns.
            Return Me.LKBaseModel
        End Get
        Set(value As LKTeacherPayScaleModel)
            Me.LKBaseModel = value
            ' Only this property name is raised, so bindings to ID, EffectiveDate and the other
            ' derived values are not notified here.
            RaisePropertyChanged("LKTeacherPayScaleModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In the designer, or before a model has been assigned, a fixed Guid is returned so
            ' that bindings do not dereference a missing model.
            If Bootstrapper.IsDesignMode OrElse Me.LKTeacherPayScaleModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKTeacherPayScaleModel.ID
        End Get
    End Property

    'Teacher Payscale
    ''' <summary>
    ''' TeacherPayscake as String für Label
    ''' </summary>
    Public ReadOnly Property TeacherPayscale_Label As String
        Get
            Dim temp As String = ""
            ' When UserGetLabelDsc reports success, temp already holds the user-defined label;
            ' otherwise the language lookup is used, with the English text as its default.
            If Not UserGetLabelDsc("TeacherPayscale", temp) Then
                temp = XperiosLanguage.GetLanguageString("TeacherPayscale", "Teacher Payscale")
            End If

            Return temp
        End Get
    End Property

    ''' <summary>
    ''' TeacherPayscake als Boolean für Visibility
    ''' </summary>
    Public ReadOnly Property TeacherPayscale_Visible As Boolean
        Get
            ' Prüfen ob User- Feldmanagement dieses Feld nicht anzeigen will
            Select Case UserCodeCheckVisibility("TeacherPayscale")
                ' User field management decides visibility: Hide gives False, Show and
                ' Notspecified give True, and any other enum value gives False.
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


    'TeacherContract
    Public ReadOnly Property TeacherContract As Guid Implements ILKTeacherPayScaleViewModel.TeacherContract
        Get
            ' The same design-mode and missing-model guard as ID applies, so the contract key
            ' never throws before loading.
            If Bootstrapper.IsDesignMode OrElse Me.LKTeacherPayScaleModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKTeacherPayScaleModel.TeacherContract
        End Get
    End Property

    ''' <summary>
    ''' TeacherContract as String für Label
    ''' </summary>
    Public ReadOnly Property TeacherContract_Label As String
        Get
            Dim temp As String = ""
            ' Follows the same label lookup order as TeacherPayscale_Label, using the
            ' "TeacherContract" key.
            If Not UserGetLabelDsc("TeacherContract", temp) Then
                temp = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If

            Return temp
        End Get
    End Property

    ''' <summary>
    ''' TeacherContract als Boolean für Visibility
    ''' </summary>
    Public ReadOnly Property TeacherContract_Visible As Boolean
        Get
            ' Prüfen ob User- Feldmanagement dieses Feld nicht anzeigen will
            Select Case UserCodeCheckVisibility("TeacherContract")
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


    'EffectiveDate
    Public ReadOnly Property EffectiveDate As Date Implements ILKTeacherPayScaleViewModel.EffectiveDate
        Get
            ' Because Option Strict is Off, this string literal is converted implicitly to Date on
            ' return.
            If Bootstrapper.IsDesignMode OrElse Me.LKTeacherPayScaleModel Is Nothing Then Return "01-Jan-2000"
            Return LKTeacherPayScaleModel.EffectiveDate
        End Get
    End Property

    Public ReadOnly Property EffectiveDate_Formatted As String
        Get
            Dim temp As String = ""
            ' A user-defined format wins; otherwise the date is rendered with the current UI
            ' culture as a two-digit day, an abbreviated month name and a two-digit year,
            ' separated by hyphens.
            If Not UserGetFormattedValue("EffectiveDate", temp) Then
                temp = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EffectiveDate)
            End If
            Return temp
        End Get
    End Property

    ''' <summary>
    ''' EffectiveDate as String für Label
    ''' </summary>
    Public ReadOnly Property EffectiveDate_Label As String
        Get
            Dim temp As String = ""
            If Not UserGetLabelDsc("EffectiveDate", temp) Then
                temp = XperiosLanguage.GetLanguageString("EffectiveDate", "Effective Date")
            End If

            Return temp
        End Get
    End Property

    ''' <summary>
    ''' EffectiveDate als Boolean für Visibility
    ''' </summary>
    Public ReadOnly Property EffectiveDate_Visible As Boolean
        Get
            ' Prüfen ob User- Feldmanagement dieses Feld nicht anzeigen will
            Select Case UserCodeCheckVisibility("EffectiveDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When no user setting exists, a Date comparison with Nothing is true only for
                    ' the default Date value (Date.MinValue), so an unset effective date hides the
                    ' field instead of showing the minimum date.
                    If Me.EffectiveDate = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    'PayScale
    Public ReadOnly Property PayScale As Guid Implements ILKTeacherPayScaleViewModel.PayScale
        Get
            ' Same guard as ID and TeacherContract; the pay scale key is read only when a model
            ' exists outside the designer.
            If Bootstrapper.IsDesignMode OrElse Me.LKTeacherPayScaleModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKTeacherPayScaleModel.PayScale
        End Get
    End Property

    ''' <summary>
    ''' PayScale as String für Label
    ''' </summary>
    Public ReadOnly Property PayScale_Label As String
        Get
            Dim temp As String = ""
            If Not UserGetLabelDsc("PayScale", temp) Then
                temp = XperiosLanguage.GetLanguageString("PayScale", "Pay Scale")
            End If

            Return temp
        End Get
    End Property

    ''' <summary>
    ''' PayScale als Boolean für Visibility
    ''' </summary>
    Public ReadOnly Property PayScale_Visible As Boolean
        Get
            ' Prüfen ob User- Feldmanagement dieses Feld nicht anzeigen will
            Select Case UserCodeCheckVisibility("PayScale")
                ' Unlike EffectiveDate_Visible, Notspecified shows the field here whatever the
                ' PayScale value is.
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


    'PayScalePoint
    Public ReadOnly Property PayScalePoint As Byte Implements ILKTeacherPayScaleViewModel.PayScalePoint
        Get
            ' Design mode and a missing model both yield 1 rather than 0 for the pay scale point.
            If Bootstrapper.IsDesignMode OrElse Me.LKTeacherPayScaleModel Is Nothing Then Return 1
            Return LKTeacherPayScaleModel.PayScalePoint
        End Get
    End Property

    ''' <summary>
    ''' PayScalePoint as String für Label
    ''' </summary>
    Public ReadOnly Property PayScalePoint_Label As String
        Get
            Dim temp As String = ""
            If Not UserGetLabelDsc("PayScalePoint", temp) Then
                temp = XperiosLanguage.GetLanguageString("PayScalePoint", "Pay Scale Point")
            End If

            Return temp
        End Get
    End Property

    ''' <summary>
    ''' PayScalePoint als Boolean für Visibility
    ''' </summary>
    Public ReadOnly Property PayScalePoint_Visible As Boolean
        Get
            ' Prüfen ob User- Feldmanagement dieses Feld nicht anzeigen will
            Select Case UserCodeCheckVisibility("PayScalePoint")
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
    ''' Gibt den Anzeigenamen
    ''' <para>Hier den Namen eintragen, welcher angezeigt werden soll</para>
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The display text comes entirely from the base class's GetDisplayName and adds
            ' nothing specific to pay scales.
            Return Me.GetDisplayName
        End Get
    End Property

    ''' <summary>
    ''' Stellt sicher, dass in das Model
    ''' alle notwendigen Detaildaten geladen sind
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' A model that is already present is kept, even when its ID differs from the requested
        ' one, so the proxy is called only for an empty view model.
        If Me.LKTeacherPayScaleModel Is Nothing Then
            Dim rslt As ServerLKModelReplyContext(Of LKTeacherPayScaleModel) = Await (New Tortenix.Xperios.DataProxy.TeacherPayScaleProxy).TeacherPayScaleLookupItemAsync(ID)
            If Not rslt.Success Then
                ' On failure the model stays Nothing and the proxy's failure is passed back in the
                ' plain reply type.
                Return rslt.ToServerReplyContext
            Else
                Me.LKTeacherPayScaleModel = rslt.Model
            End If
        End If
        ' Success and the already-loaded case both return a new default ServerReplyContext.
        Return New ServerReplyContext
    End Function
End Class
