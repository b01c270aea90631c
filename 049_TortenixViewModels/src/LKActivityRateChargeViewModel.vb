' Wraps a single activity-rate charge record for display, exposing its two Guid keys and its
' decimal charge, each with a label and a visibility flag, plus formatted text for the charge.
' Data enters only through GetItem, which fetches the record through ActivityRateChargeProxy and
' stores it in LKActivityRateChargeModel. Every value getter then reads that shared model. Until a
' record has been stored, or while Bootstrapper reports design mode, the getters return fixed
' values instead of touching the model. Labels and formatted text first defer to user-level
' overrides from the base class, then fall back to language strings or default formatting.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class LKActivityRateChargeViewModel
    Inherits LKBaseViewModel
    Implements ILKActivityRateChargeViewModel

#Region "Models"

    ''' <summary>
    ''' Holds the loaded record; it stays Nothing until GetItem succeeds, and replacing it changes
    ''' what every value getter returns.
    ''' </summary>
    Public Property LKActivityRateChargeModel As LKActivityRateChargeModel Implements ILKActivityRateChargeViewModel.LKActivityRateChargeModel

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property ID() As System.Guid
        Get
            ' Checking design mode and Nothing first lets the view bind before any record is
            ' loaded without dereferencing a missing model.
            If Bootstrapper.isDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKActivityRateChargeModel.ID
        End Get
    End Property

#Region "Activity Rate, Charge"

    Public ReadOnly Property ActivityRateCharge_Label As String
        Get
            Dim result As String = ""
            ' UserGetLabelDsc fills result only when it returns True; otherwise the language
            ' lookup supplies the text, with the second argument used as its default.
            If UserGetLabelDsc("ActivityRateCharge", result) = False Then result = Language.GetLanguageString("ActivityRateCharge", "Activity Rate Charge")
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRateCharge_Visible As Boolean
        Get
            ' Both a forced show and the default logic show this field, while a forced hide or any
            ' other enum value hides it.
            Select Case UserCodeCheckVisibility("ActivityRateCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHiddenOrCollapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefaultLogic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate() As System.Guid Implements ILKActivityRateChargeViewModel.ActivityRate
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKActivityRateChargeModel.ActivityRate
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivityRate", result) = False Then result = Language.GetLanguageString("ActivityRate", "Activity Rate")
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHiddenOrCollapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefaultLogic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear() As System.Guid Implements ILKActivityRateChargeViewModel.AcademicYear
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKActivityRateChargeModel.AcademicYear
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AcademicYear", result) = False Then result = Language.GetLanguageString("AcademicYear", "Academic Year")
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHiddenOrCollapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefaultLogic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Charge() As Decimal Implements ILKActivityRateChargeViewModel.Charge
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
                ' Design mode returns 1 rather than 0, so Charge_Visible still shows the field
                ' under the default logic when no data is loaded.
                Return 1
            End If
            Return LKActivityRateChargeModel.Charge
        End Get
    End Property


    Public ReadOnly Property Charge_Formatted() As String
        Get
            Dim result As String = ""
            ' A user-supplied format takes precedence; otherwise the charge is formatted as
            ' currency in the current culture, so 12.5 becomes "$12.50" under en-US.
            If UserGetFormattedValue("Charge", result) = False Then
                result = String.Format("{0:c}", Me.Charge)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Charge_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Charge", result) = False Then result = Language.GetLanguageString("Charge", "Charge")
            Return result
        End Get
    End Property

    Public ReadOnly Property Charge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Charge")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHiddenOrCollapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowDefaultLogic
                    ' Under the default logic a zero charge hides the field: a loaded Charge of 0
                    ' returns False, while 5.00 returns True.
                    If Charge = 0 Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

    Public Overrides ReadOnly Property AbbrvDsc() As String
        Get
            ' An empty abbreviation from GetAbbrv falls back to one derived from DisplayName.
            Dim result As String = GetAbbrv()
            If result = "" Then
                result = CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim result As String = GetDisplayName()
            Return result
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Loads the record for ID, passing the design-mode flag on to the proxy, and reports the
    ''' outcome as a ServerReplyContext that callers can inspect before reading the value
    ''' properties.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim proxy As New ActivityRateChargeProxy()

        Dim response = Await proxy.ActivityRateChargeLookupItemAsync(ID, isDesignMode)

        ' On failure the current model is left as it was, and the proxy's reply is converted and
        ' passed back to the caller.
        If Not response.Success Then Return response.ToServerReplyContext

        LKActivityRateChargeModel = response.Model

        ' After the model is replaced, success is reported with a new ServerReplyContext rather
        ' than with the proxy's reply.
        Return New Tortenix.Xperios.Core.ServerReplyContext()
    End Function

End Class
