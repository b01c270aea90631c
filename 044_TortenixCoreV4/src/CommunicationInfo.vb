''' <summary>
''' Maps the parts of a contact to columns of Table. GetSchemaMatches compares these properties with
''' a schema row's ColumnName, so each holds a column name, not a contact's value.
''' </summary>
Public Class CommunicationInfo

#Region "Enumerators"

    ''' <summary>
    ''' Only three distinct values exist: SingleSelection is 0, MultipleSelection is 1 and
    ''' SingleAndMultipleSelection is 2. Every other member is an alias with one of those values, so
    ''' Email, Text, All and Extract compare equal and no code can tell which of them a caller
    ''' passed.
    ''' </summary>
    Public Enum MenuTypeSelectionEnum
        SingleSelection
        MultipleSelection
        SingleAndMultipleSelection
        ' The names the dashboard's callers use.
        Individual = SingleSelection
        ''' <summary>
        ''' Each alias is assigned explicitly, so its place in the list does not affect its value; a
        ''' new member added without an assignment would take one more than the member written
        ''' before it.
        ''' </summary>
        NotSelection = SingleSelection
        Letter = SingleSelection
        Selection = MultipleSelection
        BySelection = MultipleSelection
        MultipleExtract = MultipleSelection
        Both = SingleAndMultipleSelection
        All = SingleAndMultipleSelection
        ToAndBySelection = SingleAndMultipleSelection
        eMailAndSMS = SingleAndMultipleSelection
        Email = SingleAndMultipleSelection
        Text = SingleAndMultipleSelection
        Extract = SingleAndMultipleSelection
        ParentsCarers = SingleAndMultipleSelection
    End Enum

    ''' <summary>
    ''' These are bit flags that GetSchemaMatches joins with Or, so a result of 24 means both
    ''' EmailMissing and SMSMissing. Test a flag with And, not with =.
    ''' </summary>
    Public Enum SchemaMatchesEnum
        OK = 0
        NameMissing = 1
        AllOfAddressMissing = 2
        PartOfAddressMissing = 4
        EmailMissing = 8
        SMSMissing = 16
        ''' <summary>
        ''' fieldListMissing has the same value as AllOfAddressMissing (2), so an And test for
        ''' either name succeeds whenever no address column was found.
        ''' </summary>
        fieldListMissing = AllOfAddressMissing
    End Enum

#End Region

#Region "Properties"

    ''' <summary>
    ''' Each constructor overwrites this default with its optional argument, whose default is the
    ''' same value, so an object built without that argument holds SingleAndMultipleSelection.
    ''' </summary>
    Private m_MenuTypeSelection As MenuTypeSelectionEnum = MenuTypeSelectionEnum.SingleAndMultipleSelection
    Public Property MenuTypeSelection() As MenuTypeSelectionEnum
        Get
            Return m_MenuTypeSelection
        End Get
        Set(ByVal value As MenuTypeSelectionEnum)
            m_MenuTypeSelection = value
        End Set
    End Property

    ''' <summary>
    ''' GetSchemaMatches compares this, case-insensitively, with a schema row's BaseTableName for
    ''' rows that have a base table and are not aliased. GetNameAddress does not read it and always
    ''' names "tblContact" in its pairs.
    ''' </summary>
    Private m_Table As String
    Public Property Table() As String
        Get
            Return m_Table
        End Get
        Set(ByVal Value As String)
            ' Every string setter trims its input, so passing Nothing throws a
            ' NullReferenceException.
            m_Table = Value.Trim
        End Set
    End Property

    Private m_ContactPropertyName As String
    Public Property ContactPropertyName() As String
        Get
            Return m_ContactPropertyName
        End Get
        Set(ByVal value As String)
            m_ContactPropertyName = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Only the longest constructor sets this; the other two leave it False, and ClearValues does
    ''' not touch it.
    ''' </summary>
    Private m_isParent As Boolean
    Public Property isParent() As Boolean
        Get
            Return m_isParent
        End Get
        Set(ByVal value As Boolean)
            m_isParent = value
        End Set
    End Property

    Private m_Description As String
    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal value As String)
            m_Description = value.Trim
        End Set
    End Property

    Private m_Title As String
    Public Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal Value As String)
            m_Title = Value.Trim
        End Set
    End Property

    Private m_FirstName As String
    Public Property FirstName() As String
        Get
            Return m_FirstName
        End Get
        Set(ByVal Value As String)
            m_FirstName = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' LastName is the second choice for the name test in GetSchemaMatches, used only when Name is
    ''' empty. In GetNameAddress it shares one line with Title and FirstName.
    ''' </summary>
    Private m_LastName As String
    Public Property LastName() As String
        Get
            Return m_LastName
        End Get
        Set(ByVal Value As String)
            m_LastName = Value.Trim
        End Set
    End Property

    Private m_JobTitle As String
    Public Property JobTitle() As String
        Get
            Return m_JobTitle
        End Get
        Set(ByVal Value As String)
            m_JobTitle = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Name holds a single whole-name column. GetNameAddress gives it its own line after the Title,
    ''' FirstName and LastName line, and GetSchemaMatches tries it before LastName and BusinessName.
    ''' </summary>
    Private m_Name As String
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' BusinessName is the last choice for the name test in GetSchemaMatches. In GetNameAddress it
    ''' gets its own line after JobTitle and before the address lines.
    ''' </summary>
    Private m_BusinessName As String
    Public Property BusinessName() As String
        Get
            Return m_BusinessName
        End Get
        Set(ByVal Value As String)
            m_BusinessName = Value.Trim
        End Set
    End Property

    Private m_AddressLine1 As String
    Public Property AddressLine1() As String
        Get
            Return m_AddressLine1
        End Get
        Set(ByVal Value As String)
            m_AddressLine1 = Value.Trim
        End Set
    End Property

    Private m_AddressLine2 As String
    Public Property AddressLine2() As String
        Get
            Return m_AddressLine2
        End Get
        Set(ByVal Value As String)
            m_AddressLine2 = Value.Trim
        End Set
    End Property

    Private m_Town As String
    Public Property Town() As String
        Get
            Return m_Town
        End Get
        Set(ByVal Value As String)
            m_Town = Value.Trim
        End Set
    End Property

    Private m_County As String
    Public Property County() As String
        Get
            Return m_County
        End Get
        Set(ByVal Value As String)
            m_County = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Where PostCode lands in GetNameAddress depends on the CombineCountyPostCode argument: on the
    ''' County line, on its own line, or nowhere when combining is on and County is empty.
    ''' </summary>
    Private m_PostCode As String
    Public Property PostCode() As String
        Get
            Return m_PostCode
        End Get
        Set(ByVal Value As String)
            m_PostCode = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Country is the one address part that GetSchemaMatches neither counts nor requires; only
    ''' GetNameAddress reads it, and only when IncludeCountry is on.
    ''' </summary>
    Private m_Country As String
    Public Property Country() As String
        Get
            Return m_Country
        End Get
        Set(ByVal Value As String)
            m_Country = Value.Trim
        End Set
    End Property

    Private m_TelNo As String
    Public Property TelNo() As String
        Get
            Return m_TelNo
        End Get
        Set(ByVal Value As String)
            m_TelNo = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' When left at "", as the two shorter constructors leave it, this matches only a schema row
    ''' whose ColumnName is also empty, so those objects report SMSMissing unless such a row exists.
    ''' </summary>
    Private m_SMSNo As String
    Public Property SMSNo() As String
        Get
            Return m_SMSNo
        End Get
        Set(ByVal Value As String)
            m_SMSNo = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' The first constructor leaves this at "", and it then matches only a schema row with an empty
    ''' ColumnName, as SMSNo does.
    ''' </summary>
    Private m_EmailAddress As String
    Public Property EmailAddress() As String
        Get
            Return m_EmailAddress
        End Get
        Set(ByVal Value As String)
            m_EmailAddress = Value.Trim()
        End Set
    End Property

    Private m_RecipientIDColumn As String
    Public Property RecipientIDColumn() As String
        Get
            Return m_RecipientIDColumn
        End Get
        Set(ByVal value As String)
            m_RecipientIDColumn = value.Trim
        End Set
    End Property

    Private m_OriginatingContactIDColumn As String
    Public Property OriginatingContactIDColumn() As String
        Get
            Return m_OriginatingContactIDColumn
        End Get
        Set(ByVal value As String)
            m_OriginatingContactIDColumn = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' These three default to True, and ClearValues restores True. GetNameAddress overwrites them
    ''' with its arguments.
    ''' </summary>
    Private m_includeJobTitle As Boolean = True
    ''' <summary>
    ''' The one-argument GetNameAddress passes this field on unchanged, so setting the property
    ''' before that call decides whether the JobTitle line appears.
    ''' </summary>
    Public Property IncludeJobTitle() As Boolean
        Get
            Return m_includeJobTitle
        End Get
        Set(ByVal Value As Boolean)
            m_includeJobTitle = Value
        End Set
    End Property

    Private m_includeCountry As Boolean = True
    Public Property IncludeCountry() As Boolean
        Get
            Return m_includeCountry
        End Get
        Set(ByVal Value As Boolean)
            m_includeCountry = Value
        End Set
    End Property

    ''' <summary>
    ''' GetNameAddress stores its CombineCountyPostCode argument here, but it decides the County and
    ''' PostCode lines from the argument itself. This field therefore records the last value passed
    ''' and steers neither shown method.
    ''' </summary>
    Private m_combineCountyPostCode As Boolean = True

    Public Property CombineCountyPostCode() As Boolean
        Get
            Return m_combineCountyPostCode
        End Get
        Set(ByVal value As Boolean)
            m_combineCountyPostCode = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other string properties this is an auto-property with no trimming, so it accepts
    ''' Nothing; neither ClearValues nor any constructor sets it.
    ''' </summary>
    Public Property IndividualCompareColumn As String = ""

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Takes only the table and column-role settings; every name, address and contact property
    ''' keeps the "" that ClearValues gave it.
    ''' </summary>
    Public Sub New(Table As String, OriginatingContactIDColumn As String, ContactPropertyName As String, RecipientIDColumn As String, Description As String, Optional MenuTypeSelection As MenuTypeSelectionEnum = MenuTypeSelectionEnum.SingleAndMultipleSelection)

        ' ClearValues runs first so that a property not set below reads "" rather than Nothing,
        ' which lets GetSchemaMatches call ToLower on it.
        ClearValues()
        Me.Table = Table
        Me.ContactPropertyName = ContactPropertyName
        Me.OriginatingContactIDColumn = OriginatingContactIDColumn
        Me.RecipientIDColumn = RecipientIDColumn
        Me.Description = Description
        Me.MenuTypeSelection = MenuTypeSelection
    End Sub

    ''' <summary>
    ''' Sets a whole-name column, a job title and an email column. Title, first and last names,
    ''' business name, address and SMS all stay "", so GetSchemaMatches uses Name for the name test
    ''' and finds address columns only in rows with an empty ColumnName.
    ''' </summary>
    Public Sub New(Table As String, OriginatingContactIDColumn As String, ContactPropertyName As String, RecipientIDColumn As String, Description As String, Name As String, JobTitle As String, EmailAddress As String, Optional MenuTypeSelection As MenuTypeSelectionEnum = MenuTypeSelectionEnum.SingleAndMultipleSelection)
        ClearValues()
        Me.Table = Table
        Me.ContactPropertyName = ContactPropertyName
        Me.OriginatingContactIDColumn = OriginatingContactIDColumn
        ' RecipientIDColumn is the only argument here turned from Nothing into "" before its
        ' trimming setter runs; any other argument passed as Nothing still throws.
        Me.RecipientIDColumn = If(RecipientIDColumn, "")
        Me.Description = Description
        Me.Name = Name
        Me.JobTitle = JobTitle
        Me.EmailAddress = EmailAddress
        Me.MenuTypeSelection = MenuTypeSelection
    End Sub

    ''' <summary>
    ''' Fills every contact part except Name, which stays "". GetSchemaMatches therefore uses
    ''' LastName for the name test, or BusinessName when LastName is also empty.
    ''' </summary>
    Public Sub New(Table As String, OriginatingContactIDColumn As String, ContactPropertyName As String, isParent As Boolean, RecipientIDColumn As String, Description As String, BusinessName As String, Title As String, FirstName As String, LastName As String, JobTitle As String, AddressLine1 As String, AddressLine2 As String, Town As String, County As String, PostCode As String, Country As String, EmailAddress As String, TelNo As String, SMSNo As String, Optional MenuTypeSelection As MenuTypeSelectionEnum = MenuTypeSelectionEnum.SingleAndMultipleSelection)
        ClearValues()
        Me.Table = Table
        Me.ContactPropertyName = ContactPropertyName
        Me.isParent = isParent
        Me.OriginatingContactIDColumn = OriginatingContactIDColumn
        Me.RecipientIDColumn = RecipientIDColumn
        Me.Description = Description
        Me.BusinessName = BusinessName
        Me.Title = Title
        Me.FirstName = FirstName
        Me.LastName = LastName
        Me.JobTitle = JobTitle
        Me.AddressLine1 = AddressLine1
        Me.AddressLine2 = AddressLine2
        Me.Town = Town
        Me.County = County
        Me.PostCode = PostCode
        Me.Country = Country
        Me.EmailAddress = EmailAddress
        Me.TelNo = TelNo
        Me.SMSNo = SMSNo
        Me.MenuTypeSelection = MenuTypeSelection
    End Sub

    ''' <summary>
    ''' Sets the fields directly, bypassing the trimming setters. Country is not reset here and
    ''' stays Nothing unless set, which the &lt;&gt; "" test in GetNameAddress treats as empty.
    ''' </summary>
    Private Sub ClearValues()
        ' ClearValues is called only as the first step of each constructor, so it always runs
        ' before any setter stores a trimmed value.
        Me.m_Table = ""
        Me.m_Description = ""
        Me.m_Title = ""
        Me.m_FirstName = ""
        Me.m_LastName = ""
        Me.m_JobTitle = ""
        Me.m_Name = ""
        Me.m_BusinessName = ""
        Me.m_AddressLine1 = ""
        Me.m_AddressLine2 = ""
        Me.m_Town = ""
        Me.m_County = ""
        Me.m_PostCode = ""
        Me.m_TelNo = ""
        Me.m_SMSNo = ""
        Me.m_EmailAddress = ""
        Me.m_RecipientIDColumn = ""
        Me.m_OriginatingContactIDColumn = ""
        Me.m_includeJobTitle = True
        Me.m_includeCountry = True
        Me.m_combineCountyPostCode = True
    End Sub

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Uses the include flags left by the last call or by the defaults. The CombineCountyPostCode
    ''' argument is itself stored for later calls.
    ''' </summary>
    Public Function GetNameAddress(CombineCountyPostCode As Boolean) As List(Of List(Of TableColumnPair))
        ' The stored flags go back into the three-argument overload, which assigns them to
        ' themselves, so only the combine flag changes. Example: after a call with IncludeCountry
        ' False, this overload also leaves Country out until a three-argument call or the setter
        ' turns it back on.
        Return GetNameAddress(CombineCountyPostCode, m_includeCountry, m_includeJobTitle)
    End Function

    ''' <summary>
    ''' Returns one inner list per printed line, each pair naming tblContact and a column, and empty
    ''' properties give no line. For example, Title, FirstName and LastName set give one line of
    ''' three pairs; County and PostCode set with combining on give one more line of two pairs.
    ''' </summary>
    Public Function GetNameAddress(CombineCountyPostCode As Boolean, IncludeCountry As Boolean, IncludeJobTitle As Boolean) As List(Of List(Of TableColumnPair))
        ' Each printed line gets a new inner list, added in a fixed order: name parts, Name,
        ' JobTitle, BusinessName, AddressLine1, AddressLine2, Town, County, PostCode, Country.
        ' When every property is empty the result is an empty outer list, not Nothing.
        Dim List As New List(Of List(Of TableColumnPair))
        ' The arguments replace the stored flags, so a later call of the one-argument overload
        ' reuses them.
        m_includeJobTitle = IncludeJobTitle
        m_includeCountry = IncludeCountry
        m_combineCountyPostCode = CombineCountyPostCode

        ' Title, FirstName and LastName share one line, which is added only when at least one of
        ' them is set.
        If Me.Title <> "" Or Me.FirstName <> "" Or Me.LastName <> "" Then
            Dim add As New List(Of TableColumnPair)
            ' Within the shared line the pairs keep the order Title, FirstName, LastName, and
            ' empty parts are left out. For example, FirstName and LastName alone give a line of
            ' two pairs.
            If Title <> "" Then
                add.Add(New TableColumnPair("tblContact", Me.Title))
            End If
            If Me.FirstName <> "" Then
                add.Add(New TableColumnPair("tblContact", Me.FirstName))
            End If
            If Me.LastName <> "" Then
                add.Add(New TableColumnPair("tblContact", Me.LastName))
            End If
            List.Add(add)
        End If
        If Me.Name <> "" Then
            Dim add As New List(Of TableColumnPair)
            add.Add(New TableColumnPair("tblContact", Me.Name))
            List.Add(add)
        End If
        ' m_includeJobTitle was just set from the argument, so this test reads the value passed to
        ' this call.
        If m_includeJobTitle = True Then
            If Me.JobTitle <> "" Then
                Dim add As New List(Of TableColumnPair)
                add.Add(New TableColumnPair("tblContact", Me.JobTitle))
                List.Add(add)
            End If
        End If
        If Me.BusinessName <> "" Then
            Dim add As New List(Of TableColumnPair)
            add.Add(New TableColumnPair("tblContact", Me.BusinessName))
            List.Add(add)
        End If

        If Me.AddressLine1 <> "" Then
            Dim add As New List(Of TableColumnPair)
            add.Add(New TableColumnPair("tblContact", Me.AddressLine1))
            List.Add(add)
        End If
        If Me.AddressLine2 <> "" Then
            Dim add As New List(Of TableColumnPair)
            add.Add(New TableColumnPair("tblContact", Me.AddressLine2))
            List.Add(add)
        End If
        If Me.Town <> "" Then
            Dim add As New List(Of TableColumnPair)
            add.Add(New TableColumnPair("tblContact", Me.Town))
            List.Add(add)
        End If
        ' Example with combining on: County "County" and PostCode "PostCode" give one line of two
        ' pairs. With County "" there is no County line, and because the separate PostCode branch
        ' below needs combining off, no PostCode pair appears at all.
        If Me.County <> "" Then
            Dim add As New List(Of TableColumnPair)
            add.Add(New TableColumnPair("tblContact", Me.County))
            ' With combining on, PostCode joins the County line and is never emitted on its own.
            If CombineCountyPostCode = True Then
                If Me.PostCode <> "" Then
                    add.Add(New TableColumnPair("tblContact", Me.PostCode))
                End If
            End If
            List.Add(add)
        End If
        ' With combining off, PostCode gets its own line after County.
        If CombineCountyPostCode = False Then
            ' Example with combining off: County "County" and PostCode "PostCode" give two lines
            ' of one pair each, with County first.
            If Me.PostCode <> "" Then
                Dim add As New List(Of TableColumnPair)
                add.Add(New TableColumnPair("tblContact", Me.PostCode))
                List.Add(add)
            End If
        End If
        If m_includeCountry = True Then
            If Me.Country <> "" Then
                Dim add As New List(Of TableColumnPair)
                add.Add(New TableColumnPair("tblContact", Me.Country))
                List.Add(add)
            End If
        End If
        Return List
    End Function

    ''' <summary>
    ''' Takes a schema table with ColumnName, BaseTableName and IsAliased columns, as a data
    ''' reader's GetSchemaTable gives. Names compare case-insensitively. OK is returned only when
    ''' the email, SMS, name and all five address columns are found.
    ''' </summary>
    Public Function GetSchemaMatches(SQLSchemaInfo As DataTable) As SchemaMatchesEnum
        ' Each of the four checks below scans all rows on its own and ORs at most one flag into
        ' result, so the order of the checks does not change the value returned.
        Dim result As SchemaMatchesEnum = SchemaMatchesEnum.OK
        'Does the email address exist
        Dim foundEmail As Boolean = False
        For Each columninfo As DataRow In SQLSchemaInfo.Rows
            'get wanted column
            If columninfo("BaseTableName") Is DBNull.Value OrElse columninfo("IsAliased") = True Then
                If CStr(columninfo("ColumnName")).ToLower = Me.EmailAddress.ToLower Then
                    foundEmail = True
                    ' Exit For stops at the first match, so a column that is listed twice in the
                    ' schema has no effect on this test.
                    Exit For
                End If
            Else
                ' And evaluates both comparisons every time. CStr on BaseTableName is reached only
                ' in this branch, where that value is not DBNull.
                If CStr(columninfo("BaseTableName")).ToLower = Me.Table.ToLower And CStr(columninfo("ColumnName")).ToLower = Me.EmailAddress.ToLower Then
                    foundEmail = True
                    Exit For
                End If
            End If
        Next
        If foundEmail = False Then
            result = result Or SchemaMatchesEnum.EmailMissing
        End If

        'Does the SMS No exist
        Dim foundSMS As Boolean = False
        ' The SMS test follows the same row rules as the email test, with SMSNo in place of
        ' EmailAddress.
        For Each columninfo As DataRow In SQLSchemaInfo.Rows
            'get wanted column
            If columninfo("BaseTableName") Is DBNull.Value OrElse columninfo("IsAliased") = True Then
                If CStr(columninfo("ColumnName")).ToLower = Me.SMSNo.ToLower Then
                    foundSMS = True
                    Exit For
                End If
            Else
                If CStr(columninfo("BaseTableName")).ToLower = Me.Table.ToLower And CStr(columninfo("ColumnName")).ToLower = Me.SMSNo.ToLower Then
                    foundSMS = True
                    Exit For
                End If
            End If
        Next
        If foundSMS = False Then
            result = result Or SchemaMatchesEnum.SMSMissing
        End If

        'Does the contact name exist
        Dim foundName As Boolean = False
        ' Only the first set property of Name, LastName and BusinessName is checked, in that
        ' order. With none set, the name counts as found.
        If Me.Name <> "" Then
            ' Once Name is set, only Name is tried. A missing Name column sets NameMissing even
            ' when the LastName or BusinessName column is present.
            For Each columninfo As DataRow In SQLSchemaInfo.Rows
                'get wanted column

                If columninfo("BaseTableName") Is DBNull.Value OrElse columninfo("IsAliased") = True Then
                    If CStr(columninfo("ColumnName")).ToLower = Me.Name.ToLower Then
                        foundName = True
                        Exit For
                    End If
                Else
                    If CStr(columninfo("BaseTableName")).ToLower = Me.Table.ToLower And CStr(columninfo("ColumnName")).ToLower = Me.Name.ToLower Then
                        foundName = True
                        Exit For
                    End If
                End If
            Next
        ElseIf Me.LastName <> "" Then
            For Each columninfo As DataRow In SQLSchemaInfo.Rows
                'get wanted column
                If columninfo("BaseTableName") Is DBNull.Value OrElse columninfo("IsAliased") = True Then
                    If CStr(columninfo("ColumnName")).ToLower = Me.LastName.ToLower Then
                        foundName = True
                        Exit For
                    End If
                Else
                    If CStr(columninfo("BaseTableName")).ToLower = Me.Table.ToLower And CStr(columninfo("ColumnName")).ToLower = Me.LastName.ToLower Then
                        foundName = True
                        Exit For
                    End If
                End If
            Next
        ElseIf Me.BusinessName <> "" Then
            For Each columninfo As DataRow In SQLSchemaInfo.Rows
                'get wanted column
                If columninfo("BaseTableName") Is DBNull.Value OrElse columninfo("IsAliased") = True Then
                    If CStr(columninfo("ColumnName")).ToLower = Me.BusinessName.ToLower Then
                        foundName = True
                        Exit For
                    End If
                Else
                    If CStr(columninfo("BaseTableName")).ToLower = Me.Table.ToLower And CStr(columninfo("ColumnName")).ToLower = Me.BusinessName.ToLower Then
                        foundName = True
                        Exit For
                    End If
                End If
            Next
        Else
            foundName = True
        End If
        If foundName = False Then
            result = result Or SchemaMatchesEnum.NameMissing
        End If

        'Does the contact address exist
        Dim foundAddressCount As Integer = 0
        ' This counts matching rows, not distinct properties. A column that appears in two rows
        ' counts twice, while a row matching two properties that hold the same name counts once,
        ' because Select Case runs only the first matching Case.
        For Each columninfo As DataRow In SQLSchemaInfo.Rows
            'get wanted column
            If columninfo("BaseTableName") Is DBNull.Value OrElse columninfo("IsAliased") = True Then
                Select Case CStr(columninfo("ColumnName")).ToLower
                    ' Empty address properties all equal "", so each schema row with an empty
                    ' ColumnName adds one here.
                    Case Me.AddressLine1.ToLower, Me.AddressLine2.ToLower, Me.Town.ToLower, Me.County.ToLower, Me.PostCode.ToLower
                        foundAddressCount += 1
                End Select
            Else
                If CStr(columninfo("BaseTableName")).ToLower = Me.Table.ToLower Then
                    Select Case CStr(columninfo("ColumnName")).ToLower
                        Case Me.AddressLine1.ToLower, Me.AddressLine2.ToLower, Me.Town.ToLower, Me.County.ToLower, Me.PostCode.ToLower
                            foundAddressCount += 1
                    End Select
                End If
            End If
        Next
        ' Five columns are expected. A count of 0 sets AllOfAddressMissing, 1 to 4 sets
        ' PartOfAddressMissing, and 5 or more adds nothing.
        If foundAddressCount = 0 Then
            result = result Or SchemaMatchesEnum.AllOfAddressMissing
        ElseIf foundAddressCount < 5 Then
            result = result Or SchemaMatchesEnum.PartOfAddressMissing
        End If

        ' Example: email found, SMS column missing, name found and three address columns found
        ' gives 16 Or 4 = 20.
        Return result
    End Function

#End Region

End Class
