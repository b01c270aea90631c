' Fills Infragistics drop-down controls with lookup lists from the Tortenix business objects, such
' as users, user groups, areas, courses, billing types and periods, and activities. Each full
' method opens a business object with Common.ConnectionKey inside a Using block and wraps the
' returned rows in a BindingList. It then clears and rebinds the control with a display and value
' member, calls SetText from the base class, and hides or sizes grid columns. Shorter overloads
' only pass default filter values to the full method. All methods except the user and user-group
' ones call AddValidation first.
Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Partial Public Class ComboLookup
    Inherits ComboLookupBase

#Region "User"

    ''' <summary>
    ''' BackOfficeAccess is passed straight to UserLk along with Common.IncludeArchive, so both
    ''' filter the rows. FullName is shown and ID is stored as the selected value.
    ''' </summary>
    Public Shared Sub LookupUser(ByVal cbx As UltraDropDownBase, ByVal BackOfficeAccess As Boolean)
        Dim boUser As BindingList(Of dtoUserLookup)
        ' The business object is disposed as soon as the list is fetched, so the binding that
        ' follows works only from the returned list.
        Using o As New User(Common.ConnectionKey)
            boUser = New BindingList(Of dtoUserLookup)(o.UserLk(Common.IncludeArchive, BackOfficeAccess))
        End Using

        With cbx
            ' The old source and member names are cleared before the new ones are set. This way a
            ' control that was bound to a different list never pairs the new list with member
            ' names from the old one.
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boUser
            .DisplayMember = "FullName"
            .ValueMember = "ID"
            .DataBind()

            ' Hiding by index depends on the property order of dtoUserLookup. If that order
            ' changes, the wrong columns are hidden. Archive and AllowBackOfficeAccess are hidden
            ' by name, so they stay hidden wherever they sit.
            SetText(cbx, False)
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Hidden = True
            .DisplayLayout.Bands(0).Columns(2).Hidden = True
            .DisplayLayout.Bands(0).Columns(3).Hidden = True
            .DisplayLayout.Bands(0).Columns(4).Hidden = True
            .DisplayLayout.Bands(0).Columns(5).Hidden = True
            .DisplayLayout.Bands(0).Columns(6).Hidden = True
            ' The shown column is at least 150 wide even on a narrow control. For example, a
            ' 120-wide control gives 150, and a 220-wide control gives 220.
            .DisplayLayout.Bands(0).Columns("FullName").Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns("AllowBackOfficeAccess").Hidden = True

        End With
    End Sub
#End Region

#Region "User Group"
    ''' <summary>
    ''' Unlike LookupUser, this binds and lays out the control while the UserGroup object is still
    ''' open, and it does not call AddValidation.
    ''' </summary>
    Public Shared Sub LookupUserGroup(ByVal cbx As UltraDropDownBase)
        Using o As New UserGroup(Common.ConnectionKey)
            Dim boUserGroup As New BindingList(Of dtoUserGroupLookup)(o.UserGroupLookup(Tortenix.CoreV4.Common.IncludeArchive))

            With cbx
                .DataSource = Nothing
                .DisplayMember = ""
                .ValueMember = ""
                .DataSource = boUserGroup
                .DisplayMember = "UserGroupDsc"
                .ValueMember = "ID"
                .DataBind()

                SetText(cbx, False)
                .DisplayLayout.Bands(0).Columns(0).Hidden = True
                ' Column 1 is sized by position, so it must stay the description column of
                ' dtoUserGroupLookup.
                .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
                .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            End With
        End Using
    End Sub
#End Region

#Region "Office"

#Region "AllocHours"
    ''' <summary>
    ''' AddValidation runs before the data is loaded, so it is applied even if the lookup call then
    ''' throws.
    ''' </summary>
    Public Shared Sub LookupAllocHours(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boAllocHours As BindingList(Of dtoAllocHoursLookup)
        Using o As New AllocHours(Common.ConnectionKey)
            boAllocHours = New BindingList(Of dtoAllocHoursLookup)(o.AllocHoursLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boAllocHours

            .DisplayMember = "AllocHoursPlanDsc"
            .ValueMember = "id"

            ' Here the columns are hidden and sized before DataBind is called, while most of the
            ' other lookups bind first. The layout is set on the bands built from the DataSource
            ' assigned above.
            SetText(cbx, False)
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DataBind()
        End With

    End Sub
#End Region

#Region "Area"
    Public Shared Sub LookupArea(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boArea As BindingList(Of dtoAreaLookup)
        Using o As New Area(Common.ConnectionKey)
            boArea = New BindingList(Of dtoAreaLookup)(o.AreaLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boArea

            .DisplayMember = "AreaDsc"
            .ValueMember = "id"

            ' Column 0 is hidden by position and Archive by name, so dtoAreaLookup must keep its
            ' ID first and its description second for the width to land on the shown text.
            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With

    End Sub
#End Region

#Region "BusinessType"
    Public Shared Sub LookupBusinessType(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boBusinessType As BindingList(Of dtoBusinessTypeLookup)
        Using o As New BusinessType(Common.ConnectionKey)
            boBusinessType = New BindingList(Of dtoBusinessTypeLookup)(o.BusinessTypeLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boBusinessType

            .DisplayMember = "BusinessTypeDsc"
            .ValueMember = "id"

            ' Same pattern as Area: bind, hide the first column, and widen column 1 to at least
            ' 150.
            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With

    End Sub
#End Region

#Region "Course"
    Public Shared Sub LookupCourse(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boCourse As BindingList(Of dtoCourseLookup)
        Using o As New Course(Common.ConnectionKey)
            boCourse = New BindingList(Of dtoCourseLookup)(o.CourseLookup(Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boCourse

            .DisplayMember = "CourseDsc"
            .ValueMember = "id"

            SetText(cbx, False)
            .DataBind()

            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            ' dtoCourseLookup has an extra AutoDiariseDefault property, which is hidden here so
            ' the drop-down shows only the course text.
            .DisplayLayout.Bands(0).Columns("AutoDiariseDefault").Hidden = True
        End With
    End Sub

    ''' <summary>
    ''' Lists only the modules that CourseModuleLookup returns for the given CourseID.
    ''' DefaultActivityRate is hidden as well as CourseID.
    ''' </summary>
    Public Shared Sub LookupCourseModule(ByVal cbx As UltraDropDownBase, ByVal CourseID As Guid)
        AddValidation(cbx)
        Dim boCourseModule As BindingList(Of dtoCourseModuleLookup)
        Using o As New Course(Common.ConnectionKey)
            boCourseModule = New BindingList(Of dtoCourseModuleLookup)(o.CourseModuleLookup(CourseID))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boCourseModule

            .DisplayMember = "CourseModuleDsc"
            .ValueMember = "id"

            SetText(cbx, False)
            .DataBind()
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("CourseID").Hidden = True
            .DisplayLayout.Bands(0).Columns("DefaultActivityRate").Hidden = True
        End With
    End Sub

    ''' <summary>
    ''' Passes Nothing in place of a course ID. For a Guid parameter that is Guid.Empty. Unlike the
    ''' filtered overload, DefaultActivityRate is not hidden, so it stays visible in the drop-down.
    ''' </summary>
    Public Shared Sub LookupCourseModule(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boCourseModule As BindingList(Of dtoCourseModuleLookup)
        Using o As New Course(Common.ConnectionKey)
            boCourseModule = New BindingList(Of dtoCourseModuleLookup)(o.CourseModuleLookup(Nothing))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boCourseModule

            .DisplayMember = "CourseModuleDsc"
            .ValueMember = "id"

            SetText(cbx, False)
            .DataBind()
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("CourseID").Hidden = True
        End With
    End Sub

#End Region

#Region "BillingType"
    ''' <summary>
    ''' The first three overloads fill in an empty PeriodTypeMask and/or IncludeUnspecified = False,
    ''' then call the four-argument version.
    ''' </summary>
    Public Shared Sub LookupBillingType(ByVal cbx As UltraDropDownBase)
        LookupBillingType(cbx, "", False)
    End Sub

    Public Shared Sub LookupBillingType(ByVal cbx As UltraDropDownBase, ByVal IncludeUnspecified As Boolean)
        LookupBillingType(cbx, "", IncludeUnspecified)
    End Sub

    ''' <summary>
    ''' A String second argument selects this overload and a Boolean selects the one above, so
    ''' LookupBillingType(cbx, True) and LookupBillingType(cbx, "M") reach different defaults.
    ''' </summary>
    Public Shared Sub LookupBillingType(ByVal cbx As UltraDropDownBase, ByVal PeriodTypeMask As String)
        LookupBillingType(cbx, PeriodTypeMask, False)
    End Sub

    Public Shared Sub LookupBillingType(ByVal cbx As UltraDropDownBase, ByVal PeriodTypeMask As String, ByVal IncludeUnspecified As Boolean)
        AddValidation(cbx)

        Dim boBillingType As BindingList(Of dtoBillingTypeLookup)
        Using o As New BillingType(Common.ConnectionKey)
            ' PeriodTypeMask and IncludeUnspecified are passed unchanged to BillingTypeLookup,
            ' together with the global archive flag. Any filtering they cause happens there.
            boBillingType = New BindingList(Of dtoBillingTypeLookup)(o.BillingTypeLookup(Common.IncludeArchive, PeriodTypeMask, IncludeUnspecified))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boBillingType

            .DisplayMember = "BillingTypeDsc"
            .ValueMember = "id"

            SetText(cbx, False)
            .DataBind()
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            ' Archive is hidden by name, then columns 2 and 3 by position. If Archive is itself at
            ' index 2 or 3, the positional hide just repeats it.
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
            .DisplayLayout.Bands(0).Columns(2).Hidden = True
            .DisplayLayout.Bands(0).Columns(3).Hidden = True

        End With
    End Sub

#End Region

#Region "BillingPeriod"
    ''' <summary>
    ''' Forwards Guid.Empty as the billing type and 0 as the year. BillingPeriodLookup decides what
    ''' those values select.
    ''' </summary>
    Public Shared Sub LookupBillingPeriod(ByVal cbx As UltraDropDownBase)
        LookupBillingPeriod(cbx, Guid.Empty, 0)
    End Sub

    Public Shared Sub LookupBillingPeriod(ByVal cbx As UltraDropDownBase, ByVal BillingType As Guid, ByVal PeriodYear As Short)
        AddValidation(cbx)
        Dim boBillingPeriod As BindingList(Of dtoBillingPeriodLookup)
        ' Billing periods come from the BillingType business object, not from a separate one.
        Using o As New BillingType(Common.ConnectionKey)
            boBillingPeriod = New BindingList(Of dtoBillingPeriodLookup)(o.BillingPeriodLookup(BillingType, PeriodYear))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boBillingPeriod

            .DisplayMember = "BillingPeriodDsc"
            .ValueMember = "id"

            ' Every column is addressed by name here. This makes the layout independent of the
            ' property order of dtoBillingPeriodLookup, but each named column must exist or the
            ' Columns indexer fails.
            .DataBind()

            SetText(cbx, False)
            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("PeriodNo").Hidden = True
            .DisplayLayout.Bands(0).Columns("BillingPeriodDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("PeriodYear").Hidden = True
            .DisplayLayout.Bands(0).Columns("FromDate").Hidden = True
            .DisplayLayout.Bands(0).Columns("ToDate").Hidden = True
            .DisplayLayout.Bands(0).Columns("BillingType").Hidden = True
        End With
    End Sub

#End Region

#Region "Activity"

    ''' <summary>
    ''' The four short overloads fill the missing filters with "" for the type strings and
    ''' Guid.Empty for the group, then call the full version.
    ''' </summary>
    Public Shared Sub LookupActivity(ByVal cbx As UltraDropDownBase)
        LookupActivity(cbx, "", "", Guid.Empty)
    End Sub

    Public Shared Sub LookupActivity(ByVal cbx As UltraDropDownBase, ByVal ActivityType As String, ByVal ContractType As String)
        LookupActivity(cbx, ActivityType, ContractType, Guid.Empty)
    End Sub

    Public Shared Sub LookupActivity(ByVal cbx As UltraDropDownBase, ByVal ActivityType As String)
        LookupActivity(cbx, ActivityType, "", Guid.Empty)
    End Sub
    ''' <summary>
    ''' Only the parameter type tells this overload apart from the single-String one. A Guid
    ''' argument filters by activity group, and a String argument filters by activity type.
    ''' </summary>
    Public Shared Sub LookupActivity(ByVal cbx As UltraDropDownBase, ByVal ActivityGroup As Guid)
        LookupActivity(cbx, "", "", ActivityGroup)
    End Sub
    Public Shared Sub LookupActivity(ByVal cbx As UltraDropDownBase, ByVal ActivityType As String, ByVal ContractType As String, ByVal ActivityGroup As Guid)
        AddValidation(cbx)
        Dim boActivity As BindingList(Of dtoActivityLookup)
        Using o As New Activity(Common.ConnectionKey)
            ' The argument order differs from the parameter order: ActivityLookup takes the type
            ' strings, then the archive flag, then the group.
            boActivity = New BindingList(Of dtoActivityLookup)(o.ActivityLookup(ActivityType, ContractType, Common.IncludeArchive, ActivityGroup))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boActivity

            .DisplayMember = "ActivityDsc"
            .ValueMember = "id"

            .DataBind()

            SetText(cbx, False)
            ' Only ActivityDsc stays visible. Every other named column, including the group and
            ' type descriptions, is hidden, and ActivityDsc is widened to at least 150.
            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("ActivityDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("ActivityGroup").Hidden = True
            .DisplayLayout.Bands(0).Columns("ActivityGroupDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("ActivityTypeDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("ActivityType").Hidden = True
            .DisplayLayout.Bands(0).Columns("LedgerCodeID").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub

    Public Shared Sub LookupActivityClassification(ByVal cbx As UltraDropDownBase)
        AddValidation(cbx)
        Dim boActivityClassification As BindingList(Of dtoActivityClassificationLookup)
        Using o As New ActivityClassification(Common.ConnectionKey)
            ' An empty string is passed as the first argument to ActivityClassificationLookup, and
            ' only the archive flag varies between calls.
            boActivityClassification = New BindingList(Of dtoActivityClassificationLookup)(o.ActivityClassificationLookup("", Common.IncludeArchive))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boActivityClassification

            .DisplayMember = "ActivityClassificationDsc"
            .ValueMember = "id"

            .DataBind()

            SetText(cbx, False)
            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("ActivityClassificationDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub

    ''' <summary>
    ''' Forwards empty strings for both ActivityType and FilterOutActivityType.
    ''' </summary>
    Public Shared Sub LookupActivityGroup(ByVal cbx As UltraDropDownBase)
        LookupActivityGroup(cbx, "", "")
    End Sub
    Public Shared Sub LookupActivityGroup(ByVal cbx As UltraDropDownBase, ByVal ActivityType As String)
        LookupActivityGroup(cbx, ActivityType, "")
    End Sub
    Public Shared Sub LookupActivityGroup(ByVal cbx As UltraDropDownBase, ByVal ActivityType As String, ByVal FilterOutActivityType As String)
        AddValidation(cbx)
        Dim boActivityGroup As BindingList(Of dtoActivityGroupLookup)
        Using o As New ActivityGroup(Common.ConnectionKey)
            ' The empty first argument matches the classification lookup. ActivityType and
            ' FilterOutActivityType are passed through for the business object to apply.
            boActivityGroup = New BindingList(Of dtoActivityGroupLookup)(o.ActivityGroupLookup("", Common.IncludeArchive, ActivityType, FilterOutActivityType))
        End Using

        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = boActivityGroup

            .DisplayMember = "ActivityGroupDsc"
            .ValueMember = "id"

            .DataBind()

            SetText(cbx, False)
            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            ' Two columns share the width. Below 300, each gets 150. At 300 or more, each gets
            ' half the control. For example, a width of 400 gives 200 for the group and 200 for
            ' the type description.
            .DisplayLayout.Bands(0).Columns("ActivityGroupDsc").Width = IIf(cbx.Width < 300, 150, cbx.Width / 2)
            .DisplayLayout.Bands(0).Columns("ActivityTypeDsc").Width = IIf(cbx.Width < 300, 150, cbx.Width / 2)
            ' ActivityTypeDsc stays visible next to the group name, and the other group fields are
            ' hidden by name.
            .DisplayLayout.Bands(0).Columns("ActivityClassificationDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContractType").Hidden = True
            .DisplayLayout.Bands(0).Columns("ActivityType").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True

        End With
    End Sub

#End Region

#End Region


End Class
