' Wraps a single query record (LKQueryModel) for data binding and adds, for each record field, a
' localised label, a visibility flag and sometimes a formatted text. Each data getter reads the
' attached model, but returns a placeholder when the designer is running or no model is attached,
' so bound views never hit a null model. Each label first asks UserGetLabelDsc for an override and
' otherwise falls back to XperiosLanguage with an English default. Each visibility flag maps
' UserCodeCheckVisibility's answer to a Boolean. EnsureItemLoadedAsync fills in the model on
' demand, and the nested QueryParameter class holds bindable values for running a parameterised
' query.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

#Region "Class"
''' <summary>
''' Holds no model field of its own: the record lives in the inherited LKBaseModel, and LKQueryModel
''' gives typed access to it, so every getter below depends on what was last assigned there.
''' </summary>
Public Class LKQueryViewModel
    Inherits LKBaseViewModel
    Implements ILKQueryViewModel

    ''' <summary>
    ''' One bindable parameter of a query. The plain auto-properties carry the parameter's
    ''' definition, and the four properties with backing fields carry the values a user enters or
    ''' picks, raising change notifications so a form can bind to them two-way.
    ''' </summary>
    Public Class QueryParameter
        Inherits BaseViewModel

        ''' <summary>
        ''' Selects which input a parameter needs: free text (ParamValue), a pick from LookupList
        ''' (SelectedItem) or a single date (ParamDate1Value).
        ''' </summary>
        Public Enum ParameterTypeEnum
            Text
            Lookup
            SingleDate
        End Enum
        ''' <summary>
        ''' Every descriptive field starts at an empty string (DataType at "string", ParameterType
        ''' at Text), so a parameter built with no arguments reads no Nothing here.
        ''' </summary>
        Public Property Name As String = ""
        Public Property DataType As String = "string"
        Public Property Lookup As String = ""
        Public Property Label As String = ""
        Public Property DefaultValue As String = ""
        Public Property ParameterType As ParameterTypeEnum = ParameterTypeEnum.Text

        ''' <summary>
        ''' The backing field is typed Object while the property is String, so the getter converts
        ''' the stored value to String on the way out.
        ''' </summary>
        Private m_ParamValue As Object
        Public Property ParamValue As String
            Get
                Return m_ParamValue
            End Get
            Set(value As String)
                ' A notification goes out only when ChangePropertyValue reports True, so assigning
                ' the same value again stays silent and does not retrigger bindings.
                If ChangePropertyValue(m_ParamValue, value) = True Then
                    RaisePropertyChanged("ParamValue")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A Date field starts at Date's default value until a caller sets it; nothing here
        ''' initialises it to today.
        ''' </summary>
        Private m_ParamDate1Value As Date
        Public Property ParamDate1Value As Date
            Get
                Return m_ParamDate1Value
            End Get
            Set(value As Date)
                ' Uses the same change-then-notify pattern as ParamValue, keeping date pickers in
                ' sync without redundant events.
                If ChangePropertyValue(m_ParamDate1Value, value) = True Then
                    RaisePropertyChanged("ParamDate1Value")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The item chosen from LookupList for a Lookup parameter. Nothing here checks that it is a
        ''' member of that list.
        ''' </summary>
        Private m_SelectedItem As ILKBaseViewModel
        Public Property SelectedItem As ILKBaseViewModel
            Get
                Return m_SelectedItem
            End Get
            Set(value As ILKBaseViewModel)
                If ChangePropertyValue(m_SelectedItem, value) = True Then
                    RaisePropertyChanged("SelectedItem")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Holds the choices for a Lookup parameter. Replacing the whole list raises LookupList,
        ''' but adding to or removing from the existing list raises nothing here, because List(Of T)
        ''' does not notify.
        ''' </summary>
        Private m_LookupList As List(Of ILKBaseViewModel)
        Public Property LookupList As List(Of ILKBaseViewModel)
            Get
                Return m_LookupList
            End Get
            Set(value As List(Of ILKBaseViewModel))
                If ChangePropertyValue(m_LookupList, value) = True Then
                    RaisePropertyChanged("LookupList")
                End If
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Names the database engine a query is meant for. This class only stores the choice in
    ''' ServerType.
    ''' </summary>
    Public Enum ServerTypeEnum
        SQLServer
        SQLite
    End Enum


    ''' <summary>
    ''' Every new instance starts with ServerType set to SQLite. A caller that targets SQL Server
    ''' must set the property after construction.
    ''' </summary>
    Public Sub New()
        ServerType = ServerTypeEnum.SQLite
    End Sub
    '==========
    Public Property LKQueryModel As LKQueryModel Implements ILKQueryViewModel.LKQueryModel
        Get
            ' Returns the inherited LKBaseModel typed as LKQueryModel, so whatever the base holds
            ' must be an LKQueryModel or Nothing.
            Return LKBaseModel
        End Get
        Set(value As LKQueryModel)
            ' Unlike the parameter setters, this setter raises LKQueryModel unconditionally, even
            ' when the same model is assigned again. It does not raise notifications for the
            ' dependent properties (QueryDsc, Tags and the others), so views that bind those may
            ' need refreshing by other means.
            Me.LKBaseModel = value
            RaisePropertyChanged("LKQueryModel")
        End Set
    End Property
    '==========
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Overrides the base ID. In the designer, or before a model is attached, it returns a
            ' fixed zero Guid instead of throwing.
            If Bootstrapper.IsDesignMode = True OrElse LKQueryModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKQueryModel.ID
        End Get
    End Property
    '==========
    Public ReadOnly Property QueryID_Label As String
        Get
            ' Label pattern used by every *_Label property: Result starts empty, UserGetLabelDsc
            ' may fill it and return True, and only when it returns False does the language table
            ' supply the text, with "Query ID" as the fallback English string.
            Dim Result As String = ""
            If UserGetLabelDsc("QueryID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("QueryID", "Query ID")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property QueryID_Visible As Boolean
        Get
            ' Visibility pattern: an explicit Hide or Show from user code decides directly. For
            ' this field Notspecified also means shown, so it appears even when there is no data
            ' to display.
            Select Case UserCodeCheckVisibility("QueryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any CheckVisibilityEnum value not listed falls through this empty Case Else to
                ' the Return False after End Select, so the field is hidden.
                Case Else
            End Select
            Return False
        End Get
    End Property
    '==========
    Public ReadOnly Property QueryDsc As String Implements ILKQueryViewModel.QueryDsc
        Get
            ' Design-time placeholders are non-empty strings, so under Notspecified the *_Visible
            ' checks that test for "" show the field in the designer.
            If Bootstrapper.IsDesignMode = True OrElse LKQueryModel Is Nothing Then
                Return "(QueryDsc Value)"
            End If
            Return LKQueryModel.QueryDsc
        End Get
    End Property
    Public ReadOnly Property QueryDsc_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("QueryDsc", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("QueryDsc", "Query")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property QueryDsc_Visible As Boolean
        Get
            ' The same Hide/Show mapping applies here, but under Notspecified visibility depends
            ' on the data.
            Select Case UserCodeCheckVisibility("QueryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, an empty description hides the field: a model whose
                    ' QueryDsc is "" gives False, and "Monthly totals" gives True.
                    If QueryDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    '==========
    Public ReadOnly Property QueryFullDsc As String Implements ILKQueryViewModel.QueryFullDsc
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKQueryModel Is Nothing Then
                Return "(QueryFullDsc Value)"
            End If
            Return LKQueryModel.QueryFullDsc
        End Get
    End Property
    Public ReadOnly Property QueryFullDsc_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("QueryFullDsc", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("QueryFullDsc", "Query Full")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property QueryFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with QueryDsc, an empty full description hides the field when user code
                    ' gives no rule.
                    If QueryFullDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    '==========
    Public ReadOnly Property Share As Boolean Implements ILKQueryViewModel.Share
        Get
            ' Boolean fields return False as their placeholder, and Share_Visible does not depend
            ' on this value.
            If Bootstrapper.IsDesignMode = True OrElse LKQueryModel Is Nothing Then
                Return False
            End If
            Return LKQueryModel.Share
        End Get
    End Property
    Public ReadOnly Property Share_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Share", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Share", "Share")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Share_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Share")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    '==========
    Public ReadOnly Property QueryType As Integer Implements ILKQueryViewModel.QueryType
        Get
            ' In the designer, or with no model, the type reads as 1, so QueryType_Formatted shows
            ' "General Query" there.
            If Bootstrapper.IsDesignMode = True OrElse LKQueryModel Is Nothing Then
                Return 1
            End If
            Return LKQueryModel.QueryType
        End Get
    End Property
    Public ReadOnly Property QueryType_Formatted As String
        Get
            Dim Result As String = ""
            ' UserGetFormattedValue can supply the whole display text. Only when it returns False
            ' is the built-in number-to-text table used.
            If UserGetFormattedValue("QueryType", Result) = False Then
                ' Worked cases: a type of 2 returns "Report", 3 returns "Marketing List", and any
                ' number outside 1 to 3, for example 7, falls through to the empty string below.
                Select Case QueryType
                    Case 1
                        Return "General Query"
                    Case 2
                        Return "Report"
                    Case 3
                        Return "Marketing List"
                    Case Else
                End Select
                ' Reached only for a type the table does not list, so the bound view shows nothing
                ' rather than the raw number.
                Return ""
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property QueryType_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("QueryType", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("QueryType", "Query Type")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property QueryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified a type of 0 hides the field. Every other number,
                    ' including ones the formatted table does not list, shows it.
                    If QueryType = 0 Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QueryType_General_Visible As Boolean
        Get
            ' These three flags control single choices of the query type separately, each by its
            ' own key. With no user rule each is shown, whatever the record's current type is.
            Select Case UserCodeCheckVisibility("QueryType_General")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QueryType_Report_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryType_Report")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QueryType_MarketingList_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QueryType_MarketingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    '==========
    Public ReadOnly Property Tags As String Implements ILKQueryViewModel.Tags
        Get
            ' As with the other string fields, the placeholder makes Tags_Visible true in the
            ' designer.
            If Bootstrapper.IsDesignMode = True OrElse LKQueryModel Is Nothing Then
                Return "(Tags Value)"
            End If
            Return LKQueryModel.Tags
        End Get
    End Property
    Public ReadOnly Property Tags_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Tags", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified an empty tag string hides the field.
                    If Tags = "" Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    '==========
    Public ReadOnly Property Author As String Implements ILKQueryViewModel.Author
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKQueryModel Is Nothing Then
                Return "(Author Value)"
            End If
            Return LKQueryModel.Author
        End Get
    End Property
    Public ReadOnly Property Author_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Author", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Author", "Author")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Author_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Author")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the author field shows only when a name is recorded.
                    If Author = "" Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    '==========
    Public ReadOnly Property QuerySQL As String Implements ILKQueryViewModel.QuerySQL
        Get
            ' Returns the stored SQL text as-is. Nothing in this class rewrites or checks it, and
            ' CMDSQL is a separate property.
            If Bootstrapper.IsDesignMode = True OrElse LKQueryModel Is Nothing Then
                Return "(QuerySQL Value)"
            End If
            Return LKQueryModel.QuerySQL
        End Get
    End Property
    Public ReadOnly Property QuerySQL_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("QuerySQL", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("QuerySQL", "Query SQL")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property QuerySQL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySQL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified an empty SQL string hides the field.
                    If QuerySQL = "" Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    '==========
    Public ReadOnly Property QuerySection As Integer Implements ILKQueryViewModel.QuerySection
        Get
            ' The section placeholder is 0, which QuerySection_Formatted renders as "System" and
            ' which QuerySection_Visible treats as hidden under Notspecified.
            If Bootstrapper.IsDesignMode = True OrElse LKQueryModel Is Nothing Then
                Return 0
            End If
            Return LKQueryModel.QuerySection
        End Get
    End Property
    Public ReadOnly Property QuerySection_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("QuerySection", Result) = False Then
                ' The cases are not in numeric order, but Select Case matches by value, so order
                ' does not matter. For example, 10 returns "CRM", 2 returns "Consultation", and 15
                ' or any other unlisted number reaches the empty string below.
                Select Case QuerySection
                    Case 0
                        Return "System"
                    Case 1
                        Return "Finance"
                    Case 10
                        Return "CRM"
                    Case 11
                        Return "Pupils"
                    Case 12
                        Return "Teachers"
                    Case 13
                        Return "Resources"
                    Case 14
                        Return "Schools"
                    Case 2
                        Return "Consultation"
                    Case 3
                        Return "Contacts"
                    Case 4
                        Return "Debtors"
                    Case 5
                        Return "Events"
                    Case 6
                        Return "Auditions"
                    Case 7
                        Return "Exam Sessions"
                    Case 8
                        Return "Study"
                    Case 9
                        Return "Groups"
                    Case Else
                End Select
                ' An unlisted section number shows as an empty string when no user-code formatting
                ' applies.
                Return ""
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property QuerySection_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("QuerySection", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("QuerySection", "Query Section")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property QuerySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified a section of 0 hides the field, even though the formatted
                    ' text for 0 is "System".
                    If QuerySection = 0 Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QuerySection_System_Visible As Boolean
        Get
            ' Each of these per-section flags is looked up under its own key, "QuerySection_" plus
            ' a name, and with no user rule each is shown. The keys must match exactly what user
            ' code checks.
            Select Case UserCodeCheckVisibility("QuerySection_System")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QuerySection_Finance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySection_Finance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QuerySection_CRM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySection_CRM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QuerySection_Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySection_Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QuerySection_Teachers_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySection_Teachers")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QuerySection_Resources_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySection_Resources")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QuerySection_Schools_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySection_Schools")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QuerySection_Consultation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySection_Consultation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QuerySection_Contacts_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySection_Contacts")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QuerySection_Debtors_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySection_Debtors")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QuerySection_Events_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySection_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QuerySection_Auditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySection_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QuerySection_ExamsSessions_Visible As Boolean
        Get
            ' The key here is "QuerySection_ExamsSessions", spelled differently from the "Exam
            ' Sessions" text in the formatted table. A user rule must use this exact key to affect
            ' the flag.
            Select Case UserCodeCheckVisibility("QuerySection_ExamsSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QuerySection_Study_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySection_Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property QuerySection_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySection_Groups")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    '==========
    Public ReadOnly Property QuerySubSection As String Implements ILKQueryViewModel.QuerySubSection
        Get
            ' QuerySubSection is free text, unlike the numeric QuerySection, so it has no
            ' formatted table.
            If Bootstrapper.IsDesignMode = True OrElse LKQueryModel Is Nothing Then
                Return "(QuerySubSection Value)"
            End If
            Return LKQueryModel.QuerySubSection
        End Get
    End Property
    Public ReadOnly Property QuerySubSection_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("QuerySubSection", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("QuerySubSection", "Query Sub Section")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property QuerySubSection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuerySubSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified an empty sub-section hides the field.
                    If QuerySubSection = "" Then
                        Return False
                    End If
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    '==========
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Overrides the base Archive so the base class reads this record's archive flag, and
            ' gives False when no model is attached.
            If Bootstrapper.IsDesignMode = True OrElse LKQueryModel Is Nothing Then
                Return False
            End If
            Return LKQueryModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Archive", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' Archive visibility ignores the flag's value: with no user rule the field shows
            ' whether the record is archived or not.
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    '==========
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName is tried first, and only an empty result falls back to QueryDsc. In
            ' the designer with no display name this yields "(QueryDsc Value)".
            Dim Result = GetDisplayName()
            If Result = "" Then
                Result = QueryDsc
            End If
            Return Result
        End Get
    End Property
    '==========
    Private m_ImageStream As System.IO.Stream = Nothing
    Public ReadOnly Property ImageStream As System.IO.Stream
        Get
            ' Loaded lazily on first read and cached. Later reads return the same stream and do
            ' not ask the collection for a new one.
            If m_ImageStream Is Nothing Then
                ' Requires ParentCollection to be an LKQueryViewModelCollection. Any other type
                ' makes CType throw InvalidCastException, and Nothing leads to a
                ' NullReferenceException on the call. A Nothing result is not cached, so the next
                ' read asks the collection again.
                m_ImageStream = CType(ParentCollection, LKQueryViewModelCollection).GetNextQueryImage
            End If
            Return m_ImageStream
        End Get
    End Property
    '==========
    Private m_QueryParameterList As List(Of QueryParameter)
    ''' <summary>
    ''' Replacing the list raises QueryParameterList when ChangePropertyValue reports a change.
    ''' Edits inside the list raise nothing at this level.
    ''' </summary>
    Public Property QueryParameterList As List(Of QueryParameter)
        Get
            Return m_QueryParameterList
        End Get
        Set(value As List(Of QueryParameter))
            ' Assigning the same list instance again sends no notification.
            If ChangePropertyValue(m_QueryParameterList, value) = True Then
                RaisePropertyChanged("QueryParameterList")
            End If
        End Set
    End Property
    '==========
    Public Property CMDSQL As String
    '==========
    Public Property ServerType As LKQueryViewModel.ServerTypeEnum
    '==========
    ''' <summary>
    ''' The export definition an export query (type 7) runs; Nothing without a model.
    ''' </summary>
    Public ReadOnly Property ExportID As Guid?
        Get
            ' Returns a nullable Guid, so in the designer, with no model, or when the record holds
            ' none, callers get Nothing and must check HasValue before use.
            If Bootstrapper.IsDesignMode = True OrElse LKQueryModel Is Nothing Then
                Return Nothing
            End If
            Return LKQueryModel.ExportID
        End Get
    End Property
    '==========
    ''' <summary>
    ''' The URL of the API version of this query, as the query's record holds it.
    ''' </summary>
    Public ReadOnly Property APIQuery As String
        Get
            ' Returns an empty string when no model is attached, so bindings show a blank field
            ' rather than a placeholder.
            If Bootstrapper.IsDesignMode = True OrElse LKQueryModel Is Nothing Then
                Return ""
            End If
            Return LKQueryModel.APIQuery
        End Get
    End Property
    '==========
    Public ReadOnly Property APIQuery_Label As String
        Get
            ' Both API strings are fixed English text. They bypass UserGetLabelDsc and the
            ' language table that the other labels use.
            Return "API Access Query"
        End Get
    End Property
    Public ReadOnly Property APIQuery_ToolTip As String
        Get
            Return "Use this URL to access the API version of this query"
        End Get
    End Property

    '==========
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' Fetches only when no model is attached. An already attached model is kept whatever ID is
        ' passed, so a caller that needs a different record must clear LKQueryModel first.
        If LKQueryModel Is Nothing Then
            ' Builds a fresh QueryProxy for each load and waits for the server's reply.
            Dim Reply = Await New DataProxy.QueryProxy().QueryLookupItemAsync(ID)
            ' On failure the model stays Nothing and the server's reply, converted to a
            ' ServerReplyContext, is returned so the caller can report the error.
            If Reply.Success = False Then
                Return Reply.ToServerReplyContext
            End If
            ' Assigning through LKQueryModel stores the model in the base and raises LKQueryModel,
            ' so bindings see the new record.
            LKQueryModel = Reply.Model
        End If
        ' Both the already-loaded case and a successful load return a new default
        ' ServerReplyContext. The caller cannot tell them apart from the result.
        Return New ServerReplyContext
    End Function
End Class
#End Region
