' Fills Infragistics UltraDropDownBase controls with lookup lists for activity rates, activity
' types, provision types and periods, billing and period years, coach routes and stops, ethnic
' groups, faculties, funding and governors. Each filling method follows the same sequence: it
' calls AddValidation on the control, then opens a data class with CoreV4.Common.ConnectionKey
' inside a Using block and wraps the returned rows in a BindingList. After that it clears and
' rebinds the control, calls SetText and hides helper columns. Several methods read the shared
' CoreV4.Common.IncludeArchive setting instead of taking an argument, so their results depend on
' that global state. The shorter overloads only fill in default arguments and delegate to a fuller
' overload, so behaviour changes belong in the fullest signature.
Partial Public Class ComboLookup
    Inherits Tortenix.CoreV4.ComboLookupBase

#Region "Activity Rate"

    Public Shared Sub LookupActivityRate(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal ReqType As String, Optional ByVal IncludeUnspecified As Boolean = False)

        ' AddValidation runs before any data is fetched, so the control gets it even if the lookup
        ' query below throws.
        AddValidation(cbx)

        Dim lst As System.ComponentModel.BindingList(Of DataObject.dtoActivityRateLookup)
        ' The data object is disposed at End Using, before the control is touched again; lst holds
        ' the rows that are bound afterwards.
        Using oAct As ActivityRate = New ActivityRate(CoreV4.Common.ConnectionKey)
            ' ReqType and IncludeUnspecified are passed straight to ActivityRateLookup along with
            ' the global archive flag; this method does no filtering of its own.
            lst = New System.ComponentModel.BindingList(Of DataObject.dtoActivityRateLookup)(oAct.ActivityRateLookup(CoreV4.Common.IncludeArchive, ReqType, IncludeUnspecified))
        End Using

        With cbx
            ' The data source and both member names are reset first, so the new list and its
            ' member names start from an empty binding rather than mixing with whatever the
            ' control was bound to before.
            .DataSource = Nothing
            .DisplayMember = String.Empty
            .ValueMember = String.Empty
            .DataSource = lst
            .DisplayMember = "ActivityRateDsc"
            .ValueMember = "id"
            ' The column settings below use the band that DataBind builds from the new list, so
            ' they must stay after this call.
            .DataBind()

            CoreV4.ComboLookupBase.SetText(cbx, False)
            .DisplayLayout.Bands(0).Columns("id").Hidden = True
            ' Columns 2 and 3 are hidden by position, not by name, so changing the property order
            ' of dtoActivityRateLookup changes which columns these lines hide.
            .DisplayLayout.Bands(0).Columns(2).Hidden = True
            .DisplayLayout.Bands(0).Columns(3).Hidden = True
            .DisplayLayout.Bands(0).Columns("PupilDuration").Hidden = True
            ' The description column is at least 150 wide and otherwise follows the control: a
            ' control 120 wide gives 150, one 200 wide gives 200.
            .DisplayLayout.Bands(0).Columns("ActivityRateDsc").Width() = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("LessonType").Hidden = True
            .DisplayLayout.Bands(0).Columns("CreditBased").Hidden = True
            .DisplayLayout.Bands(0).Columns("LedgerCodeID").Hidden = True
            .DisplayLayout.Bands(0).Columns("ActivityRateTypeDsc").Hidden = True
        End With

    End Sub

    ''' <summary>
    ''' Unlike LookupActivityRate, the archive flag comes from the caller rather than
    ''' CoreV4.Common.IncludeArchive, and there is no request type argument. Fewer columns are
    ''' hidden, so CreditBased, LedgerCodeID and ActivityRateTypeDsc stay visible unless they sit at
    ''' positions 2 or 3.
    ''' </summary>
    Public Shared Sub LookupActivityRateByTuitionCredit(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal IncludeArchive As Boolean)

        AddValidation(cbx)

        Dim lst As System.ComponentModel.BindingList(Of Tortenix.DataObject.dtoActivityRateLookup)
        Using oAct As ActivityRate = New ActivityRate(CoreV4.Common.ConnectionKey)
            lst = New System.ComponentModel.BindingList(Of DataObject.dtoActivityRateLookup)(oAct.ActivityRateLookupCreditBased(IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = String.Empty
            .ValueMember = String.Empty
            .DataSource = lst
            .DisplayMember = "ActivityRateDsc"
            .ValueMember = "id"
            .DataBind()

            CoreV4.ComboLookupBase.SetText(cbx, False)
            .DisplayLayout.Bands(0).Columns("id").Hidden = True
            .DisplayLayout.Bands(0).Columns(2).Hidden = True
            .DisplayLayout.Bands(0).Columns(3).Hidden = True
            .DisplayLayout.Bands(0).Columns("PupilDuration").Hidden = True
            .DisplayLayout.Bands(0).Columns("ActivityRateDsc").Width() = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("LessonType").Hidden = True
        End With

    End Sub

#End Region

#Region "Activity Type"


    ''' <summary>
    ''' Passes an empty string to ActivityTypeLookup and binds ActivityType, not id, as the value
    ''' member, so the selected value comes from the ActivityType property.
    ''' </summary>
    Public Shared Sub LookupActivityType(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)

        AddValidation(cbx)

        Dim lst As System.ComponentModel.BindingList(Of DataObject.dtoActivityTypeLookup)

        Using oActG As ActivityGroup = New ActivityGroup(CoreV4.Common.ConnectionKey)
            lst = New System.ComponentModel.BindingList(Of DataObject.dtoActivityTypeLookup)(oActG.ActivityTypeLookup(""))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = String.Empty
            .ValueMember = String.Empty
            .DataSource = lst
            .DisplayMember = "ActivityTypeDsc"
            .ValueMember = "ActivityType"
            .DataBind()

            CoreV4.ComboLookupBase.SetText(cbx, False)
            .DisplayLayout.Bands(0).Columns("id").Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Hidden = True
            .DisplayLayout.Bands(0).Columns("ActivityTypeDsc").Width() = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub

#End Region

#Region "Provision Type"

    ''' <summary>
    ''' Defaults IncludeAll to False and the period type mask to an empty string.
    ''' </summary>
    Public Shared Sub LookupProvisionType(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        LookupProvisionType(cbx, False, "")
    End Sub

    ''' <summary>
    ''' Keeps the caller's mask and defaults IncludeAll to False.
    ''' </summary>
    Public Shared Sub LookupProvisionType(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, PeriodTypeMask As String)
        LookupProvisionType(cbx, False, PeriodTypeMask)
    End Sub

    ''' <summary>
    ''' Keeps the caller's IncludeAll and defaults the mask to an empty string.
    ''' </summary>
    Public Shared Sub LookupProvisionType(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, IncludeAll As Boolean)
        LookupProvisionType(cbx, IncludeAll, "")
    End Sub

    ''' <summary>
    ''' Combines the global archive flag with IncludeAll and PeriodTypeMask in a single
    ''' ProvisionTypeLookup call; every shorter overload ends here.
    ''' </summary>
    Public Shared Sub LookupProvisionType(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, IncludeAll As Boolean, PeriodTypeMask As String)
        AddValidation(cbx)
        Dim lst As System.ComponentModel.BindingList(Of DataObject.dtoProvisionTypeLookup)

        Using oProv As ProvisionType = New ProvisionType(CoreV4.Common.ConnectionKey)
            lst = New System.ComponentModel.BindingList(Of DataObject.dtoProvisionTypeLookup)(oProv.ProvisionTypeLookup(CoreV4.Common.IncludeArchive, IncludeAll, PeriodTypeMask))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = String.Empty
            .ValueMember = String.Empty
            .DataSource = lst
            .DisplayMember = "ProvisionTypeDsc"
            .ValueMember = "id"
            .DataBind()

            CoreV4.ComboLookupBase.SetText(cbx, False)
            ' Column 0 and columns 2 to 5 are hidden by position rather than by name, so these
            ' lines depend on the property order of dtoProvisionTypeLookup.
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns("ProvisionTypeDsc").Width() = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns(2).Hidden = True
            .DisplayLayout.Bands(0).Columns(3).Hidden = True
            .DisplayLayout.Bands(0).Columns(4).Hidden = True
            .DisplayLayout.Bands(0).Columns(5).Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub

#End Region

#Region "Provision Period"

    ''' <summary>
    ''' ProvisionType, PeriodYear and OpenReportingOnly are handed unchanged to
    ''' ProvisionPeriodLookup; the three-argument overload supplies False for OpenReportingOnly.
    ''' </summary>
    Public Shared Sub LookupProvisionPeriod(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal ProvisionType As Guid, ByVal PeriodYear As Short, ByVal OpenReportingOnly As Boolean)

        AddValidation(cbx)

        Dim lst As System.ComponentModel.BindingList(Of DataObject.dtoProvisionPeriodLookup)
        Using oProv As ProvisionType = New ProvisionType(CoreV4.Common.ConnectionKey)
            lst = New System.ComponentModel.BindingList(Of DataObject.dtoProvisionPeriodLookup)(oProv.ProvisionPeriodLookup(ProvisionType, PeriodYear, OpenReportingOnly))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = String.Empty
            .ValueMember = String.Empty
            .DataSource = lst
            .DisplayMember = "ProvisionPeriodDsc"
            .ValueMember = "id"
            .DataBind()

            CoreV4.ComboLookupBase.SetText(cbx, False)
            .DisplayLayout.Bands(0).Columns("id").Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Hidden = True
            ' The description column is explicitly made visible. Position 3 is not among the
            ' positions hidden below, so whatever property sits there also stays visible.
            .DisplayLayout.Bands(0).Columns("ProvisionPeriodDsc").Hidden = False
            .DisplayLayout.Bands(0).Columns("ProvisionPeriodDsc").Width = If(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns(2).Hidden = True
            .DisplayLayout.Bands(0).Columns(4).Hidden = True
            .DisplayLayout.Bands(0).Columns(5).Hidden = True
            .DisplayLayout.Bands(0).Columns(6).Hidden = True
            .DisplayLayout.Bands(0).Columns(7).Hidden = True
            .DisplayLayout.Bands(0).Columns(8).Hidden = True
            .DisplayLayout.Bands(0).Columns(9).Hidden = True
        End With
    End Sub

    ''' <summary>
    ''' Delegates with OpenReportingOnly set to False.
    ''' </summary>
    Public Shared Sub LookupProvisionPeriod(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal ProvisionType As Guid, ByVal PeriodYear As Short)
        LookupProvisionPeriod(cbx, ProvisionType, PeriodYear, False)
    End Sub

#End Region

#Region "Billing Period"

    ''' <summary>
    ''' PeriodYear is both the display and the value member, so the selected value is the year
    ''' itself rather than a record id.
    ''' </summary>
    Public Shared Sub LookupBillingPeriodYear(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal BillingType As Guid)

        AddValidation(cbx)

        Dim lst As System.ComponentModel.BindingList(Of DataObject.dtoBillingPeriodYearLookup)
        Using oTyp As BillingType = New BillingType(CoreV4.Common.ConnectionKey)
            lst = New System.ComponentModel.BindingList(Of DataObject.dtoBillingPeriodYearLookup)(oTyp.BillingPeriodYearLookup(BillingType))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = String.Empty
            .ValueMember = String.Empty
            .DataSource = lst
            .DisplayMember = "PeriodYear"
            .ValueMember = "PeriodYear"
            .DataBind()

            CoreV4.ComboLookupBase.SetText(cbx, False)
            .DisplayLayout.Bands(0).Columns("PeriodYear").Width() = IIf(cbx.Width < 150, 150, cbx.Width)
            ' Column 0 is hidden by position after the PeriodYear width is set, so PeriodYear must
            ' not be the first property of dtoBillingPeriodYearLookup for the year to show.
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
        End With

    End Sub

#End Region

#Region "Period Year"

    ''' <summary>
    ''' Years come from the ProvisionType data class for a single provision type id. As in the
    ''' billing year lookup, the year serves as both display and value.
    ''' </summary>
    Public Shared Sub LookupPeriodYear(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal ProvisionTypeID As Guid)

        AddValidation(cbx)

        Dim lst As System.ComponentModel.BindingList(Of DataObject.dtoPeriodYearLookup)
        Using oTyp As ProvisionType = New ProvisionType(CoreV4.Common.ConnectionKey)
            lst = New System.ComponentModel.BindingList(Of DataObject.dtoPeriodYearLookup)(oTyp.PeriodYearLookup(ProvisionTypeID))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = String.Empty
            .ValueMember = String.Empty
            .DataSource = lst
            .DisplayMember = "PeriodYear"
            .ValueMember = "PeriodYear"
            .DataBind()

            ' SetText receives True here, while every other lookup in this class passes False.
            CoreV4.ComboLookupBase.SetText(cbx, True)
            .DisplayLayout.Bands(0).Columns("PeriodYear").Width() = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            'Requested that the fields be hidden.
            .DisplayLayout.Bands(0).Columns(2).Hidden = True
            ' Like column 2 above, columns 3 and 4 are hidden by position, so they depend on the
            ' property order of dtoPeriodYearLookup.
            .DisplayLayout.Bands(0).Columns(3).Hidden = True
            .DisplayLayout.Bands(0).Columns(4).Hidden = True

        End With
    End Sub

#End Region

#Region "Coach Route"

    ''' <summary>
    ''' Defaults includeNone to False.
    ''' </summary>
    Public Shared Sub LookupCoachRoute(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)

        LookupCoachRoute(cbx, False)

    End Sub

    ''' <summary>
    ''' includeNone is passed to CoachRouteLookup together with the global archive flag.
    ''' </summary>
    Public Shared Sub LookupCoachRoute(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, includeNone As Boolean)

        AddValidation(cbx)

        Dim lst As System.ComponentModel.BindingList(Of DataObject.dtoCoachRouteLookup)
        Using oCRut As CoachRoute = New CoachRoute(CoreV4.Common.ConnectionKey)
            lst = New System.ComponentModel.BindingList(Of DataObject.dtoCoachRouteLookup)(oCRut.CoachRouteLookup(CoreV4.Common.IncludeArchive, includeNone))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = String.Empty
            .ValueMember = String.Empty
            .DataSource = lst
            .DisplayMember = "CoachRouteDsc"
            .ValueMember = "id"
            .DataBind()

            CoreV4.ComboLookupBase.SetText(cbx, False)
            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("CoachRouteDsc").Width() = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With

    End Sub

#End Region

#Region "Coach Route Stop"

    ''' <summary>
    ''' Unlike the LookupCoachRoute default, this overload passes True for includeNone.
    ''' </summary>
    Public Shared Sub LookupCoachRouteStop(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal CoachRoute As Guid)

        LookupCoachRouteStop(cbx, CoachRoute, True)

    End Sub

    ''' <summary>
    ''' Stops are fetched through the CoachRoute data class for one route id. StopNo and CoachRoute
    ''' are hidden, leaving the stop description as the main visible field.
    ''' </summary>
    Public Shared Sub LookupCoachRouteStop(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal CoachRouteID As Guid, includeNone As Boolean)

        AddValidation(cbx)

        Dim lst As System.ComponentModel.BindingList(Of DataObject.dtoCoachRouteStopLookup)
        Using oCRutStp As CoachRoute = New CoachRoute(CoreV4.Common.ConnectionKey)
            lst = New System.ComponentModel.BindingList(Of DataObject.dtoCoachRouteStopLookup)(oCRutStp.CoachRouteStopLookup(CoachRouteID, includeNone))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = String.Empty
            .ValueMember = String.Empty
            .DataSource = lst
            .DisplayMember = "CoachRouteStopDsc"
            .ValueMember = "id"
            .DataBind()

            CoreV4.ComboLookupBase.SetText(cbx, False)
            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("CoachRouteStopDsc").Width() = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("StopNo").Hidden = True
            .DisplayLayout.Bands(0).Columns("CoachRoute").Hidden = True
        End With
    End Sub

#End Region

#Region "Ethnic Group"

    ''' <summary>
    ''' Takes the archive flag from the caller instead of the global setting and displays RecordDsc.
    ''' </summary>
    Public Shared Sub LookupEthnicGroup(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal IncludeArchive As Boolean)

        AddValidation(cbx)

        Dim lst As System.ComponentModel.BindingList(Of DataObject.dtoEthnicGroupLookup)
        Using oEth As EthnicGroup = New EthnicGroup(CoreV4.Common.ConnectionKey)
            lst = New System.ComponentModel.BindingList(Of DataObject.dtoEthnicGroupLookup)(oEth.EthnicGroupLookup(IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = String.Empty
            .ValueMember = String.Empty
            .DataSource = lst
            .DisplayMember = "RecordDsc"
            .ValueMember = "id"
            .DataBind()

            CoreV4.ComboLookupBase.SetText(cbx, False)
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns("RecordDsc").Width() = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub

#End Region

#Region "Faculty"
    ''' <summary>
    ''' Same sequence as the other lookups, using the global archive flag and showing FacultyDsc.
    ''' </summary>
    Public Shared Sub LookupFaculty(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)

        AddValidation(cbx)

        Dim lst As System.ComponentModel.BindingList(Of DataObject.dtoFacultyLookup)
        Using oFac As Faculty = New Faculty(CoreV4.Common.ConnectionKey)
            lst = New System.ComponentModel.BindingList(Of DataObject.dtoFacultyLookup)(oFac.FacultyLookup(CoreV4.Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = String.Empty
            .ValueMember = String.Empty
            .DataSource = lst
            .DisplayMember = "FacultyDsc"
            .ValueMember = "id"
            .DataBind()

            CoreV4.ComboLookupBase.SetText(cbx, False)
            .DisplayLayout.Bands(0).Columns("id").Hidden = True
            .DisplayLayout.Bands(0).Columns("FacultyDsc").Width() = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub

#End Region

#Region "Funding"

    ''' <summary>
    ''' Same sequence as LookupFaculty, showing FundingDsc.
    ''' </summary>
    Public Shared Sub LookupFunding(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)

        AddValidation(cbx)

        Dim lst As System.ComponentModel.BindingList(Of DataObject.dtoFundingLookup)
        Using oFun As Funding = New Funding(CoreV4.Common.ConnectionKey)
            lst = New System.ComponentModel.BindingList(Of DataObject.dtoFundingLookup)(oFun.FundingLookup(CoreV4.Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = String.Empty
            .ValueMember = String.Empty
            .DataSource = lst
            .DisplayMember = "FundingDsc"
            .ValueMember = "id"
            .DataBind()

            CoreV4.ComboLookupBase.SetText(cbx, False)
            .DisplayLayout.Bands(0).Columns("id").Hidden = True
            .DisplayLayout.Bands(0).Columns("FundingDsc").Width() = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub
#End Region

#Region "Governor"
    ''' <summary>
    ''' Delegates with Nothing for both the school and the governor list arguments, supplying only
    ''' NameSection.
    ''' </summary>
    Public Shared Sub LookupGovernor(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal NameSection As String)
        LookupGovernor(cbx, Nothing, Nothing, NameSection)
    End Sub

    ''' <summary>
    ''' Passes the school id through and leaves the governor list argument as Nothing.
    ''' </summary>
    Public Shared Sub LookupGovernor(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal SchoolID As Guid, ByVal NameSection As String)
        LookupGovernor(cbx, SchoolID, Nothing, NameSection)
    End Sub

    ''' <summary>
    ''' Passes a governor list built by the caller and leaves the school argument as Nothing.
    ''' </summary>
    Public Shared Sub LookupGovernor(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal lstGovernor As List(Of Tortenix.DataObject.dtoGovernorLookup), ByVal NameSection As String)
        LookupGovernor(cbx, Nothing, lstGovernor, NameSection)
    End Sub

#End Region
End Class
