' Fills Infragistics drop-down controls with lookup rows for pick lists such as governors,
' centres, venue rooms, ledger codes and pupils. Most methods follow the same sequence: call
' AddValidation, fetch a list from a data-access object that is opened with Common.ConnectionKey
' and disposed by Using, wrap the list in a BindingList, clear the old binding, then set the
' display and value members. After that they call SetText and DataBind and tune the generated
' columns by hiding or widening them. Some methods skip the database and take a list from the
' caller, and the frequency lookup builds a fixed DataTable in memory. The short overloads only
' forward to a fuller overload with default arguments.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Partial Public Class ComboLookup
    Inherits ComboLookupBase

#Region "Setup of lookups"


    ''' <summary>
    ''' Binds governors to cbx. If lstGovernor is given it is used as is and SchoolID is ignored; if
    ''' it is Nothing the list is loaded for SchoolID with the archive setting from
    ''' Common.IncludeArchive. NameSection picks which name property is shown.
    ''' </summary>
    Public Shared Sub LookupGovernor(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal SchoolID As Guid?, ByVal lstGovernor As List(Of dtoGovernorLookup), NameSection As String)
        AddValidation(cbx)
        Dim list As List(Of dtoGovernorLookup) = lstGovernor
        ' The data-access object exists only inside the Using block, so the connection is released
        ' before any control work starts.
        If (IsNothing(lstGovernor)) Then
            Using dacGovernor As New Governor1(Common.ConnectionKey)
                list = dacGovernor.GovernorLookup(Common.IncludeArchive, SchoolID)
            End Using
        End If

        ' The BindingList is what the grid binds to; columns are generated from the DTO's
        ' properties, which is why the column names used below must match those properties.
        Dim bindlist As New System.ComponentModel.BindingList(Of dtoGovernorLookup)(list)

        With cbx

            ' Clearing the source and both member names first means a control reused for another
            ' lookup does not keep the previous binding's members while the new list is attached.
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""

            cbx.DataSource = bindlist
            ' Only the four listed NameSection values set a display member. Any other value, such
            ' as "Surname", leaves DisplayMember as the empty string set above.
            Select Case NameSection
                Case "Title"
                    cbx.DisplayMember = "Title"
                Case "FirstName"
                    cbx.DisplayMember = "FirstName"
                Case "LastName"
                    cbx.DisplayMember = "LastName"
                Case "FullName"
                    cbx.DisplayMember = "FullName"
                Case Else

            End Select
            ' Values stored through this control are the governor's id, whatever name is
            ' displayed.
            cbx.ValueMember = "id"
            SetText(cbx, False)
            .DataBind()

            ' Column 0 is hidden by position, so this relies on the id property being first in the
            ' generated column order.
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            ' IIf gives a minimum of 75: a 60-wide control gets a 75-wide column, and a 180-wide
            ' control gets 180. Both name columns use the same rule, so together they can be wider
            ' than the control.
            .DisplayLayout.Bands(0).Columns("FirstName").Width = IIf(cbx.Width < 75, 75, cbx.Width)
            .DisplayLayout.Bands(0).Columns("LastName").Width = IIf(cbx.Width < 75, 75, cbx.Width)
            ' Address, contact, disability and archive details stay in the bound rows but are
            ' hidden from the drop-down.
            .DisplayLayout.Bands(0).Columns("AddressLine1").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = True
            .DisplayLayout.Bands(0).Columns("Town").Hidden = True
            .DisplayLayout.Bands(0).Columns("County").Hidden = True
            .DisplayLayout.Bands(0).Columns("Postcode").Hidden = True
            .DisplayLayout.Bands(0).Columns("TelNo").Hidden = True
            .DisplayLayout.Bands(0).Columns("Mobile1").Hidden = True
            .DisplayLayout.Bands(0).Columns("Email").Hidden = True
            .DisplayLayout.Bands(0).Columns("RegisteredDisabled").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub

    ''' <summary>
    ''' Binds governor types, shown by GovTypeDsc and valued by id.
    ''' </summary>
    Public Shared Sub LookupGovType(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        AddValidation(cbx)
        Dim list As List(Of dtoGovTypeLookup)
        Using dacGovType As New GovType(Common.ConnectionKey)
            list = dacGovType.GovTypeLookup(Common.IncludeArchive)
        End Using

        Dim bindlist As New System.ComponentModel.BindingList(Of dtoGovTypeLookup)(list)

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""

            cbx.DataSource = bindlist
            cbx.DisplayMember = "GovTypeDsc"
            cbx.ValueMember = "id"
            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            ' Column 1 is sized by position to at least 150: width 120 gives 150, width 300 gives
            ' 300.
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub

    ''' <summary>
    ''' Binds governor positions; same steps and sizing as the governor-type lookup.
    ''' </summary>
    Public Shared Sub LookupGovPosition(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        AddValidation(cbx)
        Dim list As List(Of dtoGovPositionLookup)
        Using dacGovPosition As New GovPosition(Common.ConnectionKey)
            list = dacGovPosition.GovPositionLookup(Common.IncludeArchive)
        End Using

        Dim bindlist As New System.ComponentModel.BindingList(Of dtoGovPositionLookup)(list)

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""

            cbx.DataSource = bindlist
            cbx.DisplayMember = "GovPositionDsc"
            cbx.ValueMember = "id"
            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub

    ''' <summary>
    ''' Binds governor finish reasons, shown by GovFinishReasonDsc with the 150 minimum width on
    ''' column 1.
    ''' </summary>
    Public Shared Sub LookupGovFinishReason(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        AddValidation(cbx)
        Dim list As List(Of dtoGovFinishReasonLookup)
        Using dacGovFinishReason As New GovFinishReason(Common.ConnectionKey)
            list = dacGovFinishReason.GovFinishReasonLookup(Common.IncludeArchive)
        End Using

        Dim bindlist As New System.ComponentModel.BindingList(Of dtoGovFinishReasonLookup)(list)

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""

            cbx.DataSource = bindlist
            cbx.DisplayMember = "GovFinishReasonDsc"
            cbx.ValueMember = "id"
            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub

    ''' <summary>
    ''' Binds disclosure document types. Besides the usual id and archive columns, the third column
    ''' by position is hidden as well.
    ''' </summary>
    Public Shared Sub LookupGovDisclosureDocType(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        AddValidation(cbx)
        Dim list As List(Of dtoGovDisclosureDocTypeLookup)
        Using dacGovDisclosureDocType As New GovDisclosureDocType(Common.ConnectionKey)
            list = dacGovDisclosureDocType.GovDisclosureDocTypeLookup(Common.IncludeArchive)
        End Using

        Dim bindlist As New System.ComponentModel.BindingList(Of dtoGovDisclosureDocTypeLookup)(list)

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""

            cbx.DataSource = bindlist
            cbx.DisplayMember = "GovDisclosureDocTypeDsc"
            cbx.ValueMember = "id"
            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns(2).Hidden = True

            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub

    ''' <summary>
    ''' Binds grades. The rows come from the Governor1 data-access class, not from a class of their
    ''' own.
    ''' </summary>
    Public Shared Sub LookupOfstedGrade(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        AddValidation(cbx)
        Dim list As List(Of dtoOfstedGradeLookup)
        Using dacOfstedGrade As New Governor1(Common.ConnectionKey)
            list = dacOfstedGrade.OfstedGradeLookup(Common.IncludeArchive)
        End Using

        Dim bindlist As New System.ComponentModel.BindingList(Of dtoOfstedGradeLookup)(list)

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""

            cbx.DataSource = bindlist
            cbx.DisplayMember = "OfstedGradeDsc"
            cbx.ValueMember = "id"
            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub

    ''' <summary>
    ''' One-argument form that forwards to the two-argument overload, passing Nothing for
    ''' ActivityPlanProvisionType.
    ''' </summary>
    Public Shared Sub LookupCentre(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        LookupCentre(cbx, Nothing)
    End Sub
    ''' <summary>
    ''' Binds centres by Name. The list is loaded with the archive setting only; the Guid argument
    ''' is not passed to CentreLookup.
    ''' </summary>
    Public Shared Sub LookupCentre(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ActivityPlanProvisionType As Guid)

        AddValidation(cbx)
        Dim list As List(Of dtoCentreLookup)
        Using dacCentre As New Centre(Common.ConnectionKey)
            list = dacCentre.CentreLookup(Common.IncludeArchive)
        End Using

        Dim bindlist As New System.ComponentModel.BindingList(Of dtoCentreLookup)(list)

        With cbx

            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""

            cbx.DataSource = bindlist
            cbx.DisplayMember = "Name"
            cbx.ValueMember = "id"
            ' Here DataBind runs before SetText, the reverse of the governor and type lookups
            ' above.
            .DataBind()
            SetText(cbx, False)

            ' Columns are hidden by name, so every name here must match a dtoCentreLookup
            ' property. Only Name is shown, at least 150 wide.
            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("AreaDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("DepartmentDsc").Hidden = True

            .DisplayLayout.Bands(0).Columns("TelNo").Hidden = True
            .DisplayLayout.Bands(0).Columns("County").Hidden = True
            .DisplayLayout.Bands(0).Columns("Town").Hidden = True
            .DisplayLayout.Bands(0).Columns("PostCode").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine1").Hidden = True

            .DisplayLayout.Bands(0).Columns("Name").Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With

    End Sub
    ''' <summary>
    ''' Binds the rooms of one venue: VenueID is passed to VenueRoomLookup together with the archive
    ''' setting.
    ''' </summary>
    Public Shared Sub LookupVenueRoom(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, VenueID As Guid)

        AddValidation(cbx)
        Dim list As List(Of dtoVenueRoomLookup)
        Using dacVenueRoom As New VenueRoom(Common.ConnectionKey)
            list = dacVenueRoom.VenueRoomLookup(Common.IncludeArchive, VenueID)
        End Using

        Dim bindlist As New System.ComponentModel.BindingList(Of dtoVenueRoomLookup)(list)

        With cbx

            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""

            cbx.DataSource = bindlist
            cbx.DisplayMember = "RoomDsc"
            cbx.ValueMember = "id"
            .DataBind()
            SetText(cbx, False)

            .DisplayLayout.Bands(0).Columns("id").Hidden = True
            ' The column in second position is hidden by index, in addition to id, leaving RoomDsc
            ' as the visible column.
            .DisplayLayout.Bands(0).Columns(1).Hidden = True

            .DisplayLayout.Bands(0).Columns("RoomDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)


        End With


    End Sub

    ''' <summary>
    ''' Binds ledger codes, shown by LedgerCodeDsc and valued by id.
    ''' </summary>
    Public Shared Sub LookupLedgerCode(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        AddValidation(cbx)
        Dim list As List(Of dtoLedgercodeLookup)
        Using dac As New LedgerCode(Common.ConnectionKey)
            list = dac.LedgerCodeLookup(Common.IncludeArchive)
        End Using

        Dim bindlist As New System.ComponentModel.BindingList(Of dtoLedgercodeLookup)(list)

        With cbx

            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""

            cbx.DataSource = bindlist
            cbx.DisplayMember = "LedgerCodeDsc"
            cbx.ValueMember = "id"
            .DataBind()
            SetText(cbx, False)

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True

            ' Two columns stay visible with different minimums. On a 100-wide control the short
            ' description becomes 100 wide and the description 200 wide.
            .DisplayLayout.Bands(0).Columns("LedgerCodeShortDsc").Width = IIf(cbx.Width < 75, 75, cbx.Width)
            .DisplayLayout.Bands(0).Columns("LedgerCodeDsc").Width = IIf(cbx.Width < 200, 200, cbx.Width)
            ' ExternalSyncCode and Archive are kept in the rows but not shown.
            .DisplayLayout.Bands(0).Columns("ExternalSyncCode").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With

    End Sub
    ''' <summary>
    ''' Binds a fixed list of four frequencies from an in-memory DataTable, with no database call.
    ''' </summary>
    Public Shared Sub LookupProvisionFrequency(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)

        AddValidation(cbx)
        Dim dtFrequency As New DataTable
        ' ID is a String column, so the value read back from this control is a one-letter code
        ' such as "W", not a Guid like the other lookups.
        dtFrequency.Columns.Add("ID", GetType(String))
        dtFrequency.Columns.Add("FrequencyDsc", GetType(String))

        dtFrequency.Rows.Add("D", "Daily")
        dtFrequency.Rows.Add("W", "Weekly")
        dtFrequency.Rows.Add("B", "Biweekly")
        dtFrequency.Rows.Add("M", "Monthly")

        With cbx
            ' Only DataSource is cleared before rebinding, and SetText is not called in this
            ' method.
            .DataSource = Nothing

            cbx.DataSource = dtFrequency
            cbx.DisplayMember = "FrequencyDsc"
            cbx.ValueMember = "ID"
            .DataBind()

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            ' The description column is at least 75 wide: a 50-wide control gives 75.
            .DisplayLayout.Bands(0).Columns("FrequencyDsc").Width = IIf(cbx.Width < 75, 75, cbx.Width)
        End With


    End Sub

    ''' <summary>
    ''' Binds relationship types. IncludeNoneOption is passed to the data layer, which decides
    ''' whether a "none" row is in the list.
    ''' </summary>
    Public Shared Sub LookupRelationshipType(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, IncludeNoneOption As Boolean)
        AddValidation(cbx)
        Dim list As List(Of dtoRelationshipTypeLookup)
        Using dac As New Pupil(Common.ConnectionKey)
            list = dac.RelationshipTypeLookup(Common.IncludeArchive, IncludeNoneOption)
        End Using

        Dim bindlist As New System.ComponentModel.BindingList(Of dtoRelationshipTypeLookup)(list)

        With cbx

            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""

            cbx.DataSource = bindlist
            cbx.DisplayMember = "RecordDsc"
            cbx.ValueMember = "id"
            .DataBind()
            SetText(cbx, False)

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            ' RecordDsc is set visible explicitly; only it stays shown after the ID, Archive,
            ' AvailableOnline and Position columns are hidden.
            .DisplayLayout.Bands(0).Columns("RecordDsc").Hidden = False
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("AvailableOnline").Hidden = True
            .DisplayLayout.Bands(0).Columns("Position").Hidden = True


        End With
    End Sub

    ''' <summary>
    ''' Binds a pupil list supplied by the caller instead of loading one. It is shown by PupilName
    ''' and valued by id.
    ''' </summary>
    Public Shared Sub LookupPupil(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, dtoPupilList As List(Of dtoPupilLookup))

        AddValidation(cbx)
        ' The caller's list is wrapped directly. Passing Nothing is not handled here, unlike the
        ' governor lookup, which loads its own list in that case.
        Dim bindlist As New System.ComponentModel.BindingList(Of dtoPupilLookup)(dtoPupilList)

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""

            cbx.DataSource = bindlist
            cbx.DisplayMember = "PupilName"
            cbx.ValueMember = "id"
            .DataBind()
            SetText(cbx, False)

            ' All detail columns of dtoPupilLookup are hidden so that only PupilName shows, at
            ' least 150 wide.
            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("LastName").Hidden = True
            .DisplayLayout.Bands(0).Columns("FirstName").Hidden = True
            .DisplayLayout.Bands(0).Columns("DOB").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine1").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = True
            .DisplayLayout.Bands(0).Columns("Town").Hidden = True
            .DisplayLayout.Bands(0).Columns("County").Hidden = True
            .DisplayLayout.Bands(0).Columns("PostCode").Hidden = True
            .DisplayLayout.Bands(0).Columns("ParentHomeTelNo").Hidden = True


            .DisplayLayout.Bands(0).Columns("PupilName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("CurrentSchool").Hidden = True

        End With

    End Sub
    ''' <summary>
    ''' Overload for the name-only pupil DTO. Overload resolution picks it by the list's element
    ''' type. Only ID needs hiding before PupilName is sized.
    ''' </summary>
    Public Shared Sub LookupPupil(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, dtoPupilList As List(Of dtoPupilNameLookup))

        AddValidation(cbx)
        Dim bindlist As New System.ComponentModel.BindingList(Of dtoPupilNameLookup)(dtoPupilList)

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""

            cbx.DataSource = bindlist
            cbx.DisplayMember = "PupilName"
            cbx.ValueMember = "id"
            .DataBind()
            SetText(cbx, False)

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("PupilName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With

    End Sub


    ''' <summary>
    ''' Forwards to the full LookupSchool overload with no preset list, no school-type filter and
    ''' the global archive setting.
    ''' </summary>
    Public Shared Sub LookupSchool(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        ' CType(Nothing, List(Of dtoSchoolLookup)) gives the Nothing argument a type, so the
        ' compiler can choose which LookupSchool overload to call.
        LookupSchool(cbx, CType(Nothing, List(Of dtoSchoolLookup)), Nothing, Common.IncludeArchive)
    End Sub
    ''' <summary>
    ''' Same as the one-argument form, except that SchoolType is passed on so the full overload can
    ''' filter schools by type.
    ''' </summary>
    Public Shared Sub LookupSchool(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, SchoolType As Guid?)
        LookupSchool(cbx, CType(Nothing, List(Of dtoSchoolLookup)), SchoolType, Common.IncludeArchive)


    End Sub


#End Region


End Class
