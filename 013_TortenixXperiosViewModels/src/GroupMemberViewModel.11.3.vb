' Exposes a read-only flag on the partial group member view model that turns the visibility
' setting returned by UserCodeCheckVisibility for one key into a plain True or False.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports TortenixCoreVM = Tortenix.Core.ViewModels

Partial Public Class GroupMemberViewModel

#Region "ActivityRate"

#Region "ActivityRate.ActivityRateType"






#End Region








    ''' <summary>
    ''' Visibility of the option for code "P", with the same rules as the hourly rate option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible As Boolean
        Get

            ' The setting is looked up on every read, since the property stores no value of its
            ' own.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_ProvisionRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ' Assigning to the property's own name sets the value that the Get returns.
                    ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ' VisibleDynamic counts as shown, just like Visible.
                    ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible = True

                Case Else

                    ' Any other setting hides the option, so only Visible and VisibleDynamic yield
                    ' True.
                    ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible = False

            End Select
        End Get
    End Property


































#End Region

End Class
