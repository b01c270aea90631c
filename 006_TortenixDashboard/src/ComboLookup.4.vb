' Fills Infragistics drop-down controls with lookup lists (schools, school types, departments, job
' roles, opportunities, products, report items, subjects), one method per list, all following the
' same sequence. Each method attaches validation through AddValidation, loads rows through a
' data-access object opened with Common.ConnectionKey inside a Using block, and wraps the rows in
' a BindingList. It then rebinds the control: clear the source and member names, assign the new
' source and member names, call DataBind and SetText, then hide the key and Archive columns and
' widen the display column. Archive filtering comes from Common.IncludeArchive except where the
' School overloads let the caller pass it. The School and Teacher overloads only forward to a
' fuller overload with default arguments.
Imports Tortenix.DataObject
Imports Tortenix.CoreV4

Partial Public Class ComboLookup
    Inherits Tortenix.CoreV4.ComboLookupBase

#Region " School "
    ''' <summary>
    ''' Forwards with no ready-made list and no school type, so the full overload always queries the
    ''' database using the caller's archive flag.
    ''' </summary>
    Public Shared Sub LookupSchool(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal IncludeArchive As Boolean)
        Call ComboLookup.LookupSchool(cbx, Nothing, Nothing, IncludeArchive)
    End Sub
    ''' <summary>
    ''' Same as the shorter overload, but passes the school type through to SchoolLookup as a
    ''' filter.
    ''' </summary>
    Public Shared Sub LookupSchool(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal SchoolType As Nullable(Of Guid), ByVal IncludeArchive As Boolean)
        Call ComboLookup.LookupSchool(cbx, Nothing, SchoolType, IncludeArchive)
    End Sub
    ''' <summary>
    ''' Binds a list the caller already holds. If listSchool is Nothing, the full overload falls
    ''' back to a query with no school type and Common.IncludeArchive.
    ''' </summary>
    Public Shared Sub LookupSchool(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal listSchool As List(Of dtoSchoolLookup))
        Call ComboLookup.LookupSchool(cbx, listSchool, Nothing, Common.IncludeArchive)
    End Sub
    ''' <summary>
    ''' Full overload. A non-Nothing listSchool takes priority, and SchoolType and IncludeArchive
    ''' are then ignored. AddValidation runs first, so it is attached even if loading the rows
    ''' throws.
    ''' </summary>
    Public Shared Sub LookupSchool(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal listSchool As List(Of dtoSchoolLookup), ByVal SchoolType As Nullable(Of Guid), ByVal IncludeArchive As Boolean)
        ''Add Validation
        AddValidation(cbx)
        ''Load Binding List
        Dim cbo As System.ComponentModel.BindingList(Of dtoSchoolLookup)
        ' The database is queried only when the caller supplied no list.
        If listSchool Is Nothing Then
            ' The School object is disposed at End Using, straight after SchoolLookup returns, so
            ' the rows must be fully read before the block ends.
            Using r As New School(Common.ConnectionKey)
                cbo = New System.ComponentModel.BindingList(Of dtoSchoolLookup)(r.SchoolLookup(SchoolType, IncludeArchive))
            End Using
        Else
            ' BindingList wraps the given list rather than copying it, so edits made through the
            ' control's binding reach the caller's listSchool.
            cbo = New System.ComponentModel.BindingList(Of dtoSchoolLookup)(listSchool)
        End If

        ''Setup the combobox
        With cbx
            ' Source and member names are cleared before the new list is assigned. This stops the
            ' previous DisplayMember and ValueMember being applied to a list of a different type
            ' when a control is reloaded.
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = cbo
            .DisplayMember = "Name"
            .ValueMember = "id"

            ' DataBind builds band 0's columns from dtoSchoolLookup's properties. The column
            ' lookups below need those columns, and each key used must match a property name.
            .DataBind()
            Call ComboLookupBase.SetText(cbx, False)

            ' Every named column except Name is hidden, so Name is the only visible column among
            ' those listed. Any other DTO property not named here stays visible.
            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine1").Hidden = True
            .DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = True
            .DisplayLayout.Bands(0).Columns("Town").Hidden = True
            .DisplayLayout.Bands(0).Columns("County").Hidden = True
            .DisplayLayout.Bands(0).Columns("Postcode").Hidden = True
            .DisplayLayout.Bands(0).Columns("TelNo").Hidden = True
            .DisplayLayout.Bands(0).Columns("SchoolTypeDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("AreaDsc").Hidden = True
            .DisplayLayout.Bands(0).Columns("DepartmentDsc").Hidden = True
            ' The Name column is never narrower than 200. For example, a 120-wide control gives a
            ' 200-wide column, and a 260-wide control gives 260. IIf returns Object, which is
            ' converted to the column width.
            .DisplayLayout.Bands(0).Columns("Name").Width = IIf(cbx.Width < 200, 200, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Email").Hidden = True
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub
#End Region
#Region " SchoolType "
    ''' <summary>
    ''' Loads school types with the archive setting from Common.IncludeArchive. Display text is
    ''' SchoolTypeDsc and the value is ID.
    ''' </summary>
    Public Shared Sub LookupSchoolType(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        ''Add Validation
        AddValidation(cbx)

        ''Load Binding List
        Dim cbo As System.ComponentModel.BindingList(Of dtoSchoolTypeLookup)
        Using dta As New SchoolType(Common.ConnectionKey)
            cbo = New System.ComponentModel.BindingList(Of dtoSchoolTypeLookup)(dta.SchoolTypeLookup(Common.IncludeArchive))
        End Using

        ''Setup the combobox
        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = cbo
            .DisplayMember = "SchoolTypeDsc"
            .ValueMember = "ID"

            .DataBind()
            Call ComboLookupBase.SetText(cbx, False)

            .DisplayLayout.Bands(0).Columns("ID").Hidden = True
            ' Minimum width is 150 here. A 90-wide control gives 150, and 180 gives 180.
            .DisplayLayout.Bands(0).Columns("SchoolTypeDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub
#End Region
#Region " Department "
    ''' <summary>
    ''' Loads departments through the Department data class. Display text is DepartmentDsc and the
    ''' value is id, using the global archive setting.
    ''' </summary>
    Public Shared Sub LookupDepartment(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        ''Add Validation
        AddValidation(cbx)

        ''Load Binding List
        Dim cbo As System.ComponentModel.BindingList(Of dtoDepartmentLookup)
        Using dta As New Department(Common.ConnectionKey)
            cbo = New System.ComponentModel.BindingList(Of dtoDepartmentLookup)(dta.DepartmentLookup(Common.IncludeArchive))
        End Using

        ''Setup the combobox
        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = cbo
            .DisplayMember = "DepartmentDsc"
            .ValueMember = "id"

            .DataBind()
            Call ComboLookupBase.SetText(cbx, False)

            ' Hides the key column so only the description column and any unnamed DTO properties
            ' show.
            .DisplayLayout.Bands(0).Columns("id").Hidden = True
            .DisplayLayout.Bands(0).Columns("DepartmentDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub
#End Region
#Region " JobRole "
    ''' <summary>
    ''' Loads job roles. Unlike the School, SchoolType and Department methods, it addresses the
    ''' first two columns by position rather than by key.
    ''' </summary>
    Public Shared Sub LookupJobRole(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        ''Add Validation
        AddValidation(cbx)

        ''Load Binding List
        Dim cbo As System.ComponentModel.BindingList(Of dtoJobRoleLookup)
        Using dta As New JobRole(Common.ConnectionKey)
            cbo = New System.ComponentModel.BindingList(Of dtoJobRoleLookup)(dta.JobRoleLookup(Common.IncludeArchive))
        End Using

        ''Setup the combobox
        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = cbo
            .DisplayMember = "JobRoleDsc"
            .ValueMember = "id"
            ' Here SetText runs before DataBind, the reverse of the order used in the School
            ' lookup. Keep this in mind if SetText depends on bound rows.
            ComboLookupBase.SetText(cbx, False)
            .DataBind()

            ' Index 0 is hidden and index 1 is widened, so these lines act on whichever properties
            ' come first and second in dtoJobRoleLookup. Reordering the DTO changes which columns
            ' are affected.
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub
#End Region
#Region " Opportunity "
    ''' <summary>
    ''' Loads opportunities through the Opportunity data class. It uses the same positional column
    ''' layout and SetText-before-DataBind order as the job role lookup.
    ''' </summary>
    Public Shared Sub LookupOpportunity(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        ''Add Validation
        AddValidation(cbx)

        ''Load Binding List
        Dim cbo As System.ComponentModel.BindingList(Of dtoOpportunityLookup)
        Using dta As New Opportunity(Common.ConnectionKey)
            cbo = New System.ComponentModel.BindingList(Of dtoOpportunityLookup)(dta.OpportunityLookup(Common.IncludeArchive))
        End Using

        ''Setup the combobox
        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = cbo
            .DisplayMember = "OpportunityDsc"
            .ValueMember = "id"
            ComboLookupBase.SetText(cbx, False)
            .DataBind()

            ' Column 0 is hidden and column 1 gets the 150 minimum width, assuming the key and
            ' description are the first two properties of dtoOpportunityLookup.
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With

    End Sub
#End Region

#Region " Product "
    ''' <summary>
    ''' Loads products through the Product data class. Display text is ProductDsc and the value is
    ''' id, with the positional column layout.
    ''' </summary>
    Public Shared Sub LookupProduct(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        ''Add Validation
        AddValidation(cbx)

        ''Load Binding List
        Dim cbo As System.ComponentModel.BindingList(Of dtoProductLookup)
        Using dta As New Product(Common.ConnectionKey)
            cbo = New System.ComponentModel.BindingList(Of dtoProductLookup)(dta.ProductLookup(Common.IncludeArchive))
        End Using


        ''Setup the combobox
        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = cbo
            .DisplayMember = "ProductDsc"
            .ValueMember = "id"
            ComboLookupBase.SetText(cbx, False)
            .DataBind()

            ' As in the job role lookup, position 0 is hidden and position 1 is widened, and
            ' Archive is hidden by key.
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub
#End Region
#Region " ProductGroup "
    ''' <summary>
    ''' Product groups come from the same Product data class as products, through its
    ''' ProductGroupLookup method, and produce dtoProductGroupLookup rows.
    ''' </summary>
    Public Shared Sub LookupProductGroup(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        ''Add Validation
        AddValidation(cbx)

        ''Load Binding List
        Dim cbo As System.ComponentModel.BindingList(Of dtoProductGroupLookup)
        Using dta As New Product(Common.ConnectionKey)
            cbo = New System.ComponentModel.BindingList(Of dtoProductGroupLookup)(dta.ProductGroupLookup(Common.IncludeArchive))
        End Using

        ''Setup the combobox
        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = cbo
            .DisplayMember = "ProductGroupDsc"
            .ValueMember = "id"
            ComboLookupBase.SetText(cbx, False)
            .DataBind()

            ' Positional layout again: index 0 is hidden and index 1 is widened to at least 150.
            .DisplayLayout.Bands(0).Columns(0).Hidden = True
            .DisplayLayout.Bands(0).Columns(1).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub
#End Region
#Region " ReportDiscipline "
    ''' <summary>
    ''' Loads report disciplines through ReportDiscipline.DisciplineLookup. Display text is
    ''' DisciplineDsc, and DataBind runs before SetText.
    ''' </summary>
    Public Shared Sub LookupReportDiscipline(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        ''Add Validation
        AddValidation(cbx)

        ''Load Binding List
        Dim cbo As System.ComponentModel.BindingList(Of dtoReportDisciplineLookup)
        Using dta As New ReportDiscipline(Common.ConnectionKey)
            cbo = New System.ComponentModel.BindingList(Of dtoReportDisciplineLookup)(dta.DisciplineLookup(Common.IncludeArchive))
        End Using

        ''Setup the combobox
        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = cbo
            .DisplayMember = "DisciplineDsc"
            .ValueMember = "id"

            .DataBind()
            Call ComboLookupBase.SetText(cbx, False)

            ' Columns are addressed by key, so the layout does not depend on property order in
            ' dtoReportDisciplineLookup.
            .DisplayLayout.Bands(0).Columns("id").Hidden = True
            .DisplayLayout.Bands(0).Columns("DisciplineDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub
#End Region
#Region " ReportComment "
    ''' <summary>
    ''' Loads report comments. The display property is RecordDsc rather than a name built from the
    ''' entity, which is also what the width line below must use.
    ''' </summary>
    Public Shared Sub LookupReportComment(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        ''Add Validation
        AddValidation(cbx)

        ''Load Binding List
        Dim cbo As System.ComponentModel.BindingList(Of dtoReportCommentLookup)
        Using dta As New ReportComment(Common.ConnectionKey)
            cbo = New System.ComponentModel.BindingList(Of dtoReportCommentLookup)(dta.ReportCommentLookup(Common.IncludeArchive))
        End Using

        ''Setup the combobox
        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = cbo
            .DisplayMember = "RecordDsc"
            .ValueMember = "id"

            .DataBind()
            Call ComboLookupBase.SetText(cbx, False)

            .DisplayLayout.Bands(0).Columns("id").Hidden = True
            ' The RecordDsc column gets at least 150 width. Any rename of that DTO property has to
            ' change DisplayMember and this key together.
            .DisplayLayout.Bands(0).Columns("RecordDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub
#End Region
#Region " ReportCommentCategory "
    ''' <summary>
    ''' Loads report comment categories. Display text is CategoryDsc, which is the same display key
    ''' the technique category lookup uses.
    ''' </summary>
    Public Shared Sub LookupReportCommentCategory(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        ''Add Validation
        AddValidation(cbx)

        ''Load Binding List
        Dim cbo As System.ComponentModel.BindingList(Of dtoReportCommentCategoryLookup)
        Using dta As New ReportCommentCategory(Common.ConnectionKey)
            cbo = New System.ComponentModel.BindingList(Of dtoReportCommentCategoryLookup)(dta.ReportCommentCategoryLookup(Common.IncludeArchive))
        End Using

        ''Setup the combobox
        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = cbo
            .DisplayMember = "CategoryDsc"
            .ValueMember = "id"

            .DataBind()
            Call ComboLookupBase.SetText(cbx, False)

            .DisplayLayout.Bands(0).Columns("id").Hidden = True
            ' Widens CategoryDsc to the control width, with a minimum of 150.
            .DisplayLayout.Bands(0).Columns("CategoryDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub
#End Region
#Region " ReportLevel "
    ''' <summary>
    ''' Loads report levels. Like report comments, it displays RecordDsc and binds id as the value.
    ''' </summary>
    Public Shared Sub LookupReportLevel(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        ''Add Validation
        AddValidation(cbx)

        ''Load Binding List
        Dim cbo As System.ComponentModel.BindingList(Of dtoReportLevelLookup)
        Using dta As New ReportLevel(Common.ConnectionKey)
            cbo = New System.ComponentModel.BindingList(Of dtoReportLevelLookup)(dta.ReportLevelLookup(Common.IncludeArchive))
        End Using

        ''Setup the combobox
        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = cbo
            .DisplayMember = "RecordDsc"
            .ValueMember = "id"

            .DataBind()
            Call ComboLookupBase.SetText(cbx, False)

            .DisplayLayout.Bands(0).Columns("id").Hidden = True
            ' The level description column takes the control width or 150, whichever is larger.
            .DisplayLayout.Bands(0).Columns("RecordDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub
#End Region
#Region " ReportTechnique "
    ''' <summary>
    ''' Loads report techniques through ReportTechnique. Display text is TechniqueDsc, and columns
    ''' are found by key after DataBind.
    ''' </summary>
    Public Shared Sub LookupReportTechnique(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        ''Add Validation
        AddValidation(cbx)

        ''Load Binding List
        Dim cbo As System.ComponentModel.BindingList(Of dtoReportTechniqueLookup)
        Using dta As New ReportTechnique(Common.ConnectionKey)
            cbo = New System.ComponentModel.BindingList(Of dtoReportTechniqueLookup)(dta.ReportTechniqueLookup(Common.IncludeArchive))
        End Using

        ''Setup the combobox
        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = cbo
            .DisplayMember = "TechniqueDsc"
            .ValueMember = "id"

            .DataBind()
            Call ComboLookupBase.SetText(cbx, False)

            .DisplayLayout.Bands(0).Columns("id").Hidden = True
            ' TechniqueDsc is widened, and the id and Archive columns are hidden.
            .DisplayLayout.Bands(0).Columns("TechniqueDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub
#End Region
#Region " ReportTechniqueCategory "
    ''' <summary>
    ''' Loads report technique categories. It shares the CategoryDsc display key with the comment
    ''' category lookup but reads from ReportTechniqueCategory.
    ''' </summary>
    Public Shared Sub LookupReportTechniqueCategory(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        ''Add Validation
        AddValidation(cbx)

        ''Load Binding List
        Dim cbo As System.ComponentModel.BindingList(Of dtoReportTechniqueCategoryLookup)
        Using dta As New ReportTechniqueCategory(Common.ConnectionKey)
            cbo = New System.ComponentModel.BindingList(Of dtoReportTechniqueCategoryLookup)(dta.ReportTechniqueCategoryLookup(Common.IncludeArchive))
        End Using

        ''Setup the combobox
        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = cbo
            .DisplayMember = "CategoryDsc"
            .ValueMember = "id"

            .DataBind()
            Call ComboLookupBase.SetText(cbx, False)

            .DisplayLayout.Bands(0).Columns("id").Hidden = True
            ' Same width rule: a 100-wide control yields a 150-wide CategoryDsc column.
            .DisplayLayout.Bands(0).Columns("CategoryDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub
#End Region
#Region " Subject "
    ''' <summary>
    ''' Loads subjects through the Subject data class, with SubjectDsc as display text and id as the
    ''' value.
    ''' </summary>
    Public Shared Sub LookupSubject(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        ''Add Validation
        AddValidation(cbx)

        ''Load Binding List
        Dim cbo As System.ComponentModel.BindingList(Of dtoSubjectLookup)
        Using dta As New Subject(Common.ConnectionKey)
            cbo = New System.ComponentModel.BindingList(Of dtoSubjectLookup)(dta.SubjectLookup(Common.IncludeArchive))
        End Using

        ''Setup the combobox
        With cbx
            .DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = cbo
            .DisplayMember = "SubjectDsc"
            .ValueMember = "id"

            .DataBind()
            Call ComboLookupBase.SetText(cbx, False)

            .DisplayLayout.Bands(0).Columns("id").Hidden = True
            ' SubjectDsc is widened to the control width, never below 150.
            .DisplayLayout.Bands(0).Columns("SubjectDsc").Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).Columns("Archive").Hidden = True
        End With
    End Sub
#End Region
#Region " Teacher "
    ''' <summary>
    ''' Shortest Teacher overload. It passes True for IncludeUnpecified and -1 as the Short argument
    ''' to the three-argument overload.
    ''' </summary>
    Public Shared Sub LookupTeacher(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        ' CShort makes the -1 literal a Short so the call resolves to the overload taking a Short
        ' third argument.
        Call ComboLookup.LookupTeacher(cbx, True, CShort(-1))
    End Sub
    ''' <summary>
    ''' Lets the caller choose IncludeUnpecified, while still passing -1 as the Short argument.
    ''' </summary>
    Public Shared Sub LookupTeacher(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, ByVal IncludeUnpecified As Boolean)
        Call ComboLookup.LookupTeacher(cbx, IncludeUnpecified, CShort(-1))
    End Sub
#End Region


End Class
