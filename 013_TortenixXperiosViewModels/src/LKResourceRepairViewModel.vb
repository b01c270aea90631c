' Wraps one resource repair record for display, exposing each of its fields as a read-only value
' plus a label, a visibility flag and, for dates and cost, a formatted string. Every value getter
' reads through LKResourceRepairModel, which is stored in the inherited LKBaseModel slot. Each
' getter falls back to a fixed placeholder in design mode or when no model is set. Labels,
' formatted text and visibility first ask the inherited user-code hooks by field name, and use the
' built-in default only when the hook declines. EnsureItemLoadedAsync fills the model from the
' server proxy while it is still empty, after which the field getters return real data.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKResourceRepairViewModel
    Inherits LKBaseViewModel
    Implements ILKResourceRepairViewModel

#Region "Properties"

    ''' <summary>
    ''' Typed view over the inherited LKBaseModel; the getter returns whatever is stored there, so
    ''' it is Nothing until a model is assigned or loaded.
    ''' </summary>
    Public Property LKResourceRepairModel As LKResourceRepairModel Implements ILKResourceRepairViewModel.LKResourceRepairModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKResourceRepairModel)
            LKBaseModel = value
            ' Only this property's name is announced; the field getters below read the model on
            ' demand each time they are called.
            RaisePropertyChanged("LKResourceRepairModel")
        End Set
    End Property

#Region "Base Properties"

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode and a missing model share the same placeholder, so neither the designer
            ' nor an unloaded view dereferences Nothing.
            If Bootstrapper.IsDesignMode OrElse LKResourceRepairModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKResourceRepairModel.ID
        End Get
    End Property

#End Region

#Region "Specific Properties"

    Public ReadOnly Property ResourceRepairID_Label As String
        Get
            Dim strLabelDsc$ = ""
            ' UserGetLabelDsc gets the first chance to supply the caption through its ByRef
            ' argument. Only when it returns False is the localized string looked up, with the
            ' English text as the fallback. The other _Label properties follow this same pattern.
            If Not UserGetLabelDsc("ResourceRepairID", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("ResourceRepairID", "Resource Repair ID")
            Return strLabelDsc
        End Get
    End Property


    Public ReadOnly Property ResourceRepairID_Visible As Boolean
        Get
            ' Hide and Show from the user-code check win outright. Notspecified means no rule
            ' applies, and for this field it falls back to visible. Any other enum value hides the
            ' field.
            Select Case UserCodeCheckVisibility("ResourceRepairID")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceID As Guid Implements ILKResourceRepairViewModel.ResourceID
        Get
            If Bootstrapper.IsDesignMode OrElse LKResourceRepairModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKResourceRepairModel.ResourceID
        End Get
    End Property

    Public ReadOnly Property ResourceID_Label As String
        Get
            Dim strLabelDsc$ = ""
            If Not UserGetLabelDsc("ResourceID", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
            Return strLabelDsc
        End Get
    End Property


    Public ReadOnly Property ResourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RepairerID As Guid? Implements ILKResourceRepairViewModel.RepairerID
        Get
            ' The result is nullable, yet design mode and a missing model yield a placeholder GUID
            ' that has a value, so the field counts as present in those cases.
            If Bootstrapper.IsDesignMode OrElse LKResourceRepairModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A model without a repairer returns Nothing here, which RepairerID_Visible uses to
            ' hide the field by default.
            If LKResourceRepairModel IsNot Nothing AndAlso LKResourceRepairModel.RepairerID.HasValue Then Return LKResourceRepairModel.RepairerID
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property RepairerID_Label As String
        Get
            Dim strLabelDsc$ = ""
            If Not UserGetLabelDsc("RepairerID", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("RepairerID", "Repairer ID")
            Return strLabelDsc
        End Get
    End Property


    Public ReadOnly Property RepairerID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Without a user rule, the field shows only when a repairer is set.
                    If Not Me.RepairerID.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SentToRepair As DateTime Implements ILKResourceRepairViewModel.SentToRepair
        Get
            If Bootstrapper.IsDesignMode OrElse LKResourceRepairModel Is Nothing Then
                ' The text is turned into a DateTime by Visual Basic's implicit string conversion,
                ' giving a fixed sample date for the designer.
                Return "01-Jan-2000"
            End If
            Return LKResourceRepairModel.SentToRepair
        End Get
    End Property

    Public ReadOnly Property SentToRepair_Formatted As String
        Get
            Dim strFormattedVaule$ = ""
            ' A user formatter can override the text. Otherwise the date is rendered as a
            ' two-digit day, the UI culture's abbreviated month name and a two-digit year,
            ' separated by hyphens.
            If Not UserGetFormattedValue("SentToRepair", strFormattedVaule) Then strFormattedVaule = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SentToRepair)
            Return strFormattedVaule
        End Get
    End Property

    Public ReadOnly Property SentToRepair_Label As String
        Get
            Dim strLabelDsc$ = ""
            If Not UserGetLabelDsc("SentToRepair", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("SentToRepair", "Sent To Repair")
            Return strLabelDsc
        End Get
    End Property


    Public ReadOnly Property SentToRepair_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SentToRepair")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing a DateTime to Nothing tests against DateTime.MinValue, so an unset
                    ' date hides the field when no user rule exists.
                    If SentToRepair = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReturnedFromRepair As DateTime? Implements ILKResourceRepairViewModel.ReturnedFromRepair
        Get
            If Bootstrapper.IsDesignMode OrElse LKResourceRepairModel Is Nothing Then
                ' Uses the same placeholder date as SentToRepair, so in design mode this nullable
                ' field has a value and shows by default.
                Return "01-Jan-2000"
            End If
            If LKResourceRepairModel IsNot Nothing AndAlso LKResourceRepairModel.ReturnedFromRepair.HasValue Then Return LKResourceRepairModel.ReturnedFromRepair
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ReturnedFromRepair_Formatted As String
        Get
            Dim strFormattedVaule$ = ""
            If Not UserGetFormattedValue("ReturnedFromRepair", strFormattedVaule) Then
                ' With no user formatter and no return date, the result stays an empty string
                ' rather than a formatted placeholder.
                If ReturnedFromRepair.HasValue Then strFormattedVaule = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReturnedFromRepair)
            End If
            Return strFormattedVaule
        End Get
    End Property

    Public ReadOnly Property ReturnedFromRepair_Label As String
        Get
            Dim strLabelDsc$ = ""
            If Not UserGetLabelDsc("ReturnedFromRepair", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("ReturnedFromRepair", "Returned From Repair")
            Return strLabelDsc
        End Get
    End Property


    Public ReadOnly Property ReturnedFromRepair_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReturnedFromRepair")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not Me.ReturnedFromRepair.HasValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CostOfRepair As Decimal Implements ILKResourceRepairViewModel.CostOfRepair
        Get
            If Bootstrapper.IsDesignMode OrElse LKResourceRepairModel Is Nothing Then
                ' A non-zero placeholder keeps the field visible under the default rule in the
                ' designer.
                Return 1
            End If
            Return LKResourceRepairModel.CostOfRepair
        End Get
    End Property

    Public ReadOnly Property CostOfRepair_Formatted As String
        Get
            Dim strFormattedVaule$ = ""
            ' Without a provider, {0:c} uses the current culture's currency format rather than the
            ' UI culture used for the dates. For example, 12.5 under an en-US culture becomes
            ' $12.50.
            If Not UserGetFormattedValue("CostOfRepair", strFormattedVaule) Then strFormattedVaule = String.Format("{0:c}", CostOfRepair)
            Return strFormattedVaule
        End Get
    End Property

    Public ReadOnly Property CostOfRepair_Label As String
        Get
            Dim strLabelDsc$ = ""
            If Not UserGetLabelDsc("CostOfRepair", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("CostOfRepair", "Cost Of Repair")
            Return strLabelDsc
        End Get
    End Property


    Public ReadOnly Property CostOfRepair_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CostOfRepair")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Decimal compared to Nothing means zero, so a cost of exactly 0 hides the
                    ' field unless a user rule says Show.
                    If Me.CostOfRepair = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Notes As String Implements ILKResourceRepairViewModel.Notes
        Get
            If Bootstrapper.IsDesignMode OrElse LKResourceRepairModel Is Nothing Then
                Return "(Notes Value)"
            End If
            Return LKResourceRepairModel.Notes
        End Get
    End Property

    Public ReadOnly Property Notes_Label As String
        Get
            Dim strLabelDsc$ = ""
            If Not UserGetLabelDsc("Notes", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
            Return strLabelDsc
        End Get
    End Property


    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visual Basic treats Nothing as equal to an empty string here, so both a
                    ' missing note and a blank note hide the field by default.
                    If Me.Notes = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The text comes from the base class's GetDisplayName rather than from any field of
            ' this record.
            Return GetDisplayName()
        End Get
    End Property

#End Region

#Region "Additional Methods"

    ''' <summary>
    ''' Returns an empty ServerReplyContext both when a model is already present and after a
    ''' successful load. On failure it converts the proxy result, so the caller sees the server's
    ''' outcome. The ID argument is used only when nothing is loaded yet, so passing a different ID
    ''' does not replace an existing model.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        'Prüfen, ob die Daten bereits vorhanden sind
        'so Konnte alte Daten mit neuen Daten überschrieben werden
        If LKResourceRepairModel IsNot Nothing Then Return New ServerReplyContext

        'Wenn nicht, nachladen
        Dim _proxy As New Tortenix.Xperios.DataProxy.ResourceRepairProxy
        Dim LKResult = Await _proxy.ResourceRepairLookupItemAsync(ID)
        ' On failure the model stays Nothing, so a later call will try the load again.
        If Not LKResult.Success Then Return LKResult.ToServerReplyContext

        ' Assigning through the property stores the model into LKBaseModel and raises the change
        ' notification.
        Me.LKResourceRepairModel = LKResult.Model
        Return New ServerReplyContext
    End Function

#End Region

End Class
