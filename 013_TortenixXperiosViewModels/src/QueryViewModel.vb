' Binds one query record to the user interface. Each stored field is exposed as a property that
' reads from the fully loaded ItemModel, falls back to the lighter lookup row, or returns a
' placeholder in design mode, and that writes only into ItemModel with change notification and
' modification tracking. Each field also has label, tooltip and visibility properties that check
' per-user overrides first and then fall back to language strings or view-mode rules. GetItemAsync
' or GetLookupItemAsync fill ItemModel or LKViewModel through QueryProxy. SaveDataAsync sends
' edits back through a proxy, and UpdateLKDataAsync then mirrors the result into the sync store
' and any open lookup list.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class QueryViewModel
    Inherits RecordCardBaseViewModel(Of QueryModel)

    ''' <summary>
    ''' Pairs each query type value with its display string and sorts by that string rather than by
    ''' numeric value, so list order can differ from code order. Each read of this property calls
    ''' GetEnumList again.
    ''' </summary>
    Public ReadOnly Property QueryTypeEnums As IEnumerable(Of KeyValuePair(Of QueryModel.QueryTypeEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of QueryModel.QueryTypeEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedQueryType() As KeyValuePair(Of QueryModel.QueryTypeEnum, String)
        Get
            ' Picks the pair whose key, converted to Integer, equals the stored QueryType, so a
            ' QueryType of 2 selects the pair for enum value 2. When no key matches,
            ' FirstOrDefault yields a default pair whose display string is Nothing.
            Return Me.QueryTypeEnums.Where(Function(x) CInt(x.Key) = Me.QueryType).FirstOrDefault()
        End Get
        Set(ByVal value As KeyValuePair(Of QueryModel.QueryTypeEnum, String))
            ' The enum key converts to the Integer? QueryType, so setting the selection goes
            ' through the QueryType setter and gets its change notification and modification
            ' tracking.
            Me.QueryType = value.Key
        End Set
    End Property

    Public ReadOnly Property QuerySectionEnums As IEnumerable(Of KeyValuePair(Of QueryModel.QuerySectionEnum, String))
        Get
            ' Works like QueryTypeEnums but for section codes. The order again follows the display
            ' strings, not the numbers.
            Return CoreFunctions.GetEnumList(Of QueryModel.QuerySectionEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedQuerySection() As KeyValuePair(Of QueryModel.QuerySectionEnum, String)
        Get
            ' Matches on the integer section code. A stored code that has no enum member leaves
            ' the default pair.
            Return Me.QuerySectionEnums.Where(Function(x) CInt(x.Key) = Me.QuerySection).FirstOrDefault()
        End Get
        Set(ByVal value As KeyValuePair(Of QueryModel.QuerySectionEnum, String))
            ' Goes through the QuerySection setter, which also notifies QuerySection_Formatted.
            Me.QuerySection = value.Key
        End Set
    End Property


#Region "Properties"

#Region "Author"

    ''' <summary>
    ''' The Author of the Query
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblQuery", "Author", MaxLength:=128)>
    Public Property Author As String
        Get
            ' The read order is fixed: the design-mode placeholder first, then the loaded
            ' ItemModel, then the lookup row by column name. If neither is loaded the value is
            ' Nothing. Every field getter below repeats this order, so a view model that holds
            ' only a lookup row shows values but cannot take edits.
            If Bootstrapper.IsDesignMode Then
                Return "(Author Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Author
            ElseIf LKQueryViewModel IsNot Nothing Then
                Return LKQueryViewModel.GetValue(Of String)("Author")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the field can only be emptied by assigning an empty
            ' string. Writes made before ItemModel is loaded are dropped without any notification.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs so that it can be
                ' handed to PropertyModified.
                Dim PreviousValue As String = ItemModel.Author
                ' PropertyChanged is raised only when ChangePropertyValue returns True.
                ' PropertyModified below still runs on every non-Nothing write while an ItemModel
                ' exists, even one that leaves the value unchanged.
                If ChangePropertyValue(ItemModel.Author, value, "Author") Then
                    RaisePropertyChanged("Author")
                End If
                PropertyModified("Author", PreviousValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property Author_Label As String
        Get
            Dim LabelDesc As String = ""
            ' When a per-user label exists, UserGetLabelDsc fills LabelDesc and returns True, and
            ' the empty Then branch keeps that text. Otherwise the language string is looked up
            ' with the property name as key and an English default.
            If UserGetLabelDsc("Author", LabelDesc) Then
            Else
                LabelDesc = XperiosLanguage.GetLanguageString("Author", "Author")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property Author_Visible As Boolean
        Get
            ' A per-property override wins, and Hide and Show are final. With Notspecified, view
            ' mode None hides an empty field and every other mode shows it. For example, in mode
            ' None an Author of Nothing compares equal to "" under VB string rules, so the field
            ' is hidden.
            Select Case Me.UserCodeCheckVisibility("Author")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewActionsEnum.None
                            If Author = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only if UserCodeCheckVisibility returns a value other than the three handled
            ' above.
            Return False
        End Get
    End Property

    Public ReadOnly Property Author_ToolTip As String
        Get
            ' A per-user tooltip takes precedence. An empty or Nothing result (both equal "" in VB
            ' comparison) falls back to the language string with an "Enter …" default.
            Dim TT As String = UserDefinedToolTip("Author")
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("Author_ToolTip", "Enter Author")
            Return TT
        End Get
    End Property

#End Region 'Property Declare Template String (SERVICEPROPERTYPROPERTY) *********
#Region "QueryDsc"

    ''' <summary>
    ''' The Query Title
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblQuery", "QueryDsc", MaxLength:=100)>
    Public Property QueryDsc As String
        Get
            ' Same read order as Author. QueryDsc also feeds DisplayName, so it becomes the
            ' record's title when no custom display name exists.
            If Bootstrapper.IsDesignMode Then
                Return "(QueryDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.QueryDsc
            ElseIf LKQueryViewModel IsNot Nothing Then
                Return LKQueryViewModel.GetValue(Of String)("QueryDsc")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Follows the Author setter: Nothing is ignored and only a loaded ItemModel is
            ' written.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As String = ItemModel.QueryDsc
                If ChangePropertyValue(ItemModel.QueryDsc, value, "QueryDsc") Then
                    RaisePropertyChanged("QueryDsc")
                End If
                PropertyModified("QueryDsc", PreviousValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property QueryDsc_Label As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("QueryDsc", LabelDesc) Then
            Else
                LabelDesc = XperiosLanguage.GetLanguageString("QueryDsc", "Query")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property QueryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QueryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewActionsEnum.None
                            ' In mode None a title that is Nothing or empty is hidden.
                            If QueryDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QueryDsc_ToolTip As String
        Get
            Dim TT As String = UserDefinedToolTip("QueryDsc")
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("QueryDsc_ToolTip", "Enter Query")
            Return TT
        End Get
    End Property

#End Region 'Property Declare Template String (SERVICEPROPERTYPROPERTY) *********
#Region "QueryFullDsc"

    ''' <summary>
    ''' Query Full Description
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblQuery", "QueryFullDsc", MaxLength:=4000)>
    Public Property QueryFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(QueryFullDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.QueryFullDsc
            ElseIf LKQueryViewModel IsNot Nothing Then
                Return LKQueryViewModel.GetValue(Of String)("QueryFullDsc")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Same guard as the other text setters. The full description can be cleared to "" but
            ' never to Nothing through this property.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As String = ItemModel.QueryFullDsc
                If ChangePropertyValue(ItemModel.QueryFullDsc, value, "QueryFullDsc") Then
                    RaisePropertyChanged("QueryFullDsc")
                End If
                PropertyModified("QueryFullDsc", PreviousValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property QueryFullDsc_Label As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("QueryFullDsc", LabelDesc) Then
            Else
                LabelDesc = XperiosLanguage.GetLanguageString("QueryFullDsc", "Query Full")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property QueryFullDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QueryFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewActionsEnum.None
                            ' Hidden in mode None when empty, like the other text fields.
                            If QueryFullDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QueryFullDsc_ToolTip As String
        Get
            Dim TT As String = UserDefinedToolTip("QueryFullDsc")
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("QueryFullDsc_ToolTip", "Enter Query Full")
            Return TT
        End Get
    End Property

#End Region 'Property Declare Template String (SERVICEPROPERTYPROPERTY) *********
#Region "QueryID"

    ''' <summary>
    ''' Query ID
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblQuery", "QueryID")>
    Public Overloads Property QueryID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.QueryID
            ElseIf LKQueryViewModel IsNot Nothing Then
                ' The lookup row stores this key under the column name ID, not QueryID.
                Return LKQueryViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' A Guid cannot be Nothing, so there is no null guard here. SetRecordID also writes
            ' through this setter.
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As Guid = ItemModel.QueryID
                If ChangePropertyValue(ItemModel.QueryID, value, "QueryID") Then
                    RaisePropertyChanged("QueryID")
                End If
                PropertyModified("QueryID", PreviousValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property QueryID_Label As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("QueryID", LabelDesc) Then
            Else
                LabelDesc = XperiosLanguage.GetLanguageString("QueryID", "Query ID")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property QueryID_Visible As Boolean
        Get
            ' ViewMode is not checked for the ID, so unlike the text fields it stays visible in
            ' mode None whatever its value, unless a per-user Hide applies.
            Select Case Me.UserCodeCheckVisibility("QueryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QueryID_ToolTip As String
        Get
            Dim TT As String = UserDefinedToolTip("QueryID")
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("QueryID_ToolTip", "Enter Query ID")
            Return TT
        End Get
    End Property

#End Region 'Property Declare Template String (SERVICEPROPERTYPROPERTY) *********
#Region "QuerySection"

    Public ReadOnly Property QuerySection_Formatted As String
        Get
            Dim LabelDesc As String = ""
            ' A per-user formatted value fills LabelDesc and is returned. Otherwise codes 0 to 14
            ' map to fixed English section names; for example, 7 gives "Exam Sessions" and 10
            ' gives "CRM". Any other code gives "". The cases are not in numeric order, but each
            ' code has exactly one match.
            If UserGetFormattedValue("QuerySection", LabelDesc) Then
            Else
                Select Case Me.QuerySection
                    Case 0 : Return "System"
                    Case 1 : Return "Finance"
                    Case 10 : Return "CRM"
                    Case 11 : Return "Pupils"
                    Case 12 : Return "Teachers"
                    Case 13 : Return "Resources"
                    Case 14 : Return "Schools"
                    Case 2 : Return "Consultation"
                    Case 3 : Return "Contacts"
                    Case 4 : Return "Debtors"
                    Case 5 : Return "Events"
                    Case 6 : Return "Auditions"
                    Case 7 : Return "Exam Sessions"
                    Case 8 : Return "Study"
                    Case 9 : Return "Groups"
                    Case Else : Return ""
                End Select
            End If
            Return LabelDesc
        End Get
    End Property


    ''' <summary>
    ''' Section of the app linked to
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblQuery", "QuerySection")>
    Public Property QuerySection As Integer?
        Get
            ' Design mode and the no-data fallback both give 0, which formats as "System". A 0
            ' from either path looks the same here as a record really filed under section 0.
            If Bootstrapper.IsDesignMode Then
                Return 0
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.QuerySection
            ElseIf LKQueryViewModel IsNot Nothing Then
                Return LKQueryViewModel.GetValue(Of Integer?)("QuerySection")
            End If
            Return 0
        End Get
        Set(value As Integer?)
            ' An empty nullable is ignored. Otherwise the plain Integer inside it is passed to
            ' ChangePropertyValue.
            If Not value.HasValue Then Return
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As Integer? = ItemModel.QuerySection
                If ChangePropertyValue(ItemModel.QuerySection, value.Value, "QuerySection") Then
                    RaisePropertyChanged("QuerySection")
                    ' QuerySection_Formatted is derived from this code, so it is notified as well
                    ' so bound display text follows the change.
                    RaisePropertyChanged("QuerySection_Formatted")
                End If
                PropertyModified("QuerySection", PreviousValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property QuerySection_Label As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("QuerySection", LabelDesc) Then
            Else
                LabelDesc = XperiosLanguage.GetLanguageString("QuerySection", "Query Section")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property QuerySection_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QuerySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewActionsEnum.None
                            ' In mode None a section code of 0 is hidden. Since 0 is also the code
                            ' formatted as "System", a query in that section is hidden in that
                            ' mode too.
                            Select Case QuerySection
                                Case 0 : Return False
                                Case Else : Return True
                            End Select
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySection_System_Visible As Boolean
        Get
            ' Visibility for the System option of the section choice. ViewMode is not checked, so
            ' only a per-user Hide can hide it, and with this class's UserCodeCheckVisibility it
            ' returns True. Each QuerySection_…_Visible property below has the same shape with its
            ' own key.
            Select Case Me.UserCodeCheckVisibility("QuerySection_System")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySection_Finance_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QuerySection_Finance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySection_CRM_Visible As Boolean
        Get
            ' Same rule as the System option, keyed on "QuerySection_CRM".
            Select Case Me.UserCodeCheckVisibility("QuerySection_CRM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySection_Pupils_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QuerySection_Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySection_Teachers_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QuerySection_Teachers")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySection_Resources_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QuerySection_Resources")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySection_Schools_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QuerySection_Schools")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySection_Consultation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QuerySection_Consultation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySection_Contacts_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QuerySection_Contacts")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySection_Debtors_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QuerySection_Debtors")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySection_Events_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QuerySection_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySection_Auditions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QuerySection_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySection_ExamsSessions_Visible As Boolean
        Get
            ' Note that the key here is "QuerySection_ExamsSessions", spelled as in the property
            ' name.
            Select Case Me.UserCodeCheckVisibility("QuerySection_ExamsSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySection_Study_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QuerySection_Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySection_Groups_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QuerySection_Groups")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySection_ToolTip As String
        Get
            Dim TT As String = UserDefinedToolTip("QuerySection")
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("QuerySection_ToolTip", "Enter Query Section")
            Return TT
        End Get
    End Property

#End Region 'Property Declare Template String (SERVICEPROPERTYPROPERTY) *********
#Region "QuerySQL"

    ''' <summary>
    ''' The underlying query SQL used by the Query
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblQuery", "QuerySQL", MaxLength:=10000)>
    Public Property QuerySQL As String
        Get
            ' QuerySQL is only carried as text between the model, the lookup row and the sync
            ' store. Nothing in this class runs it.
            If Bootstrapper.IsDesignMode Then
                Return "(QuerySQL Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.QuerySQL
            ElseIf LKQueryViewModel IsNot Nothing Then
                Return LKQueryViewModel.GetValue(Of String)("QuerySQL")
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As String = ItemModel.QuerySQL
                If ChangePropertyValue(ItemModel.QuerySQL, value, "QuerySQL") Then
                    RaisePropertyChanged("QuerySQL")
                End If
                PropertyModified("QuerySQL", PreviousValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property QuerySQL_Label As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("QuerySQL", LabelDesc) Then
            Else
                LabelDesc = XperiosLanguage.GetLanguageString("QuerySQL", "Query SQL")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property QuerySQL_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QuerySQL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewActionsEnum.None
                            ' A query with empty SQL is hidden in mode None.
                            If QuerySQL = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySQL_ToolTip As String
        Get
            Dim TT As String = UserDefinedToolTip("QuerySQL")
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("QuerySQL_ToolTip", "Enter Query SQL")
            Return TT
        End Get
    End Property

#End Region 'Property Declare Template String (SERVICEPROPERTYPROPERTY) *********
#Region "QuerySubSection"

    ''' <summary>
    ''' Sub Section of App linked to
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblQuery", "QuerySubSection", MaxLength:=128)>
    Public Property QuerySubSection As String
        Get
            ' Same sourcing and null handling as the other text fields. The sub-section is free
            ' text, not a numeric code like QuerySection.
            If Bootstrapper.IsDesignMode Then
                Return "(QuerySubSection Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.QuerySubSection
            ElseIf LKQueryViewModel IsNot Nothing Then
                Return LKQueryViewModel.GetValue(Of String)("QuerySubSection")
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As String = ItemModel.QuerySubSection
                If ChangePropertyValue(ItemModel.QuerySubSection, value, "QuerySubSection") Then
                    RaisePropertyChanged("QuerySubSection")
                End If
                PropertyModified("QuerySubSection", PreviousValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property QuerySubSection_Label As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("QuerySubSection", LabelDesc) Then
            Else
                LabelDesc = XperiosLanguage.GetLanguageString("QuerySubSection", "Query Sub Section")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property QuerySubSection_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QuerySubSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewActionsEnum.None
                            If QuerySubSection = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QuerySubSection_ToolTip As String
        Get
            Dim TT As String = UserDefinedToolTip("QuerySubSection")
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("QuerySubSection_ToolTip", "Enter Query Sub Section")
            Return TT
        End Get
    End Property

#End Region 'Property Declare Template String (SERVICEPROPERTYPROPERTY) *********
#Region "QueryType"

    Public ReadOnly Property QueryType_Formatted As String
        Get
            Dim LabelDesc As String = ""
            If UserGetFormattedValue("QueryType", LabelDesc) Then
            Else
                ' When no per-user formatted value exists, codes 1 to 3 map to fixed English
                ' names, so QueryType 3 reads "Marketing List". Any other code, including the 0
                ' returned when there is no data, gives "". These texts are not looked up as
                ' language strings.
                Select Case Me.QueryType
                    Case 1 : Return "General Query"
                    Case 2 : Return "Report"
                    Case 3 : Return "Marketing List"
                    Case Else : Return ""
                End Select
            End If
            Return LabelDesc
        End Get
    End Property


    ''' <summary>
    ''' Type of the Query
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblQuery", "QueryType")>
    Public Property QueryType As Integer?
        Get
            ' Design mode gives 1, which formats as "General Query". With no model or lookup row
            ' the getter returns 0 rather than Nothing; QueryType_Formatted turns 0 into "" and
            ' QueryType_Visible hides it in mode None.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.QueryType
            ElseIf LKQueryViewModel IsNot Nothing Then
                Return LKQueryViewModel.GetValue(Of Integer?)("QueryType")
            End If
            Return 0
        End Get
        Set(value As Integer?)
            If Not value.HasValue Then Return
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As Integer? = ItemModel.QueryType
                ' Only a non-Nothing value reaches this point, and its .Value is written.
                ' QueryType_Formatted is notified too, so the shown name follows the code.
                If ChangePropertyValue(ItemModel.QueryType, value.Value, "QueryType") Then
                    RaisePropertyChanged("QueryType")
                    RaisePropertyChanged("QueryType_Formatted")
                End If
                PropertyModified("QueryType", PreviousValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property QueryType_Label As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("QueryType", LabelDesc) Then
            Else
                LabelDesc = XperiosLanguage.GetLanguageString("QueryType", "Query Type")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property QueryType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QueryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewActionsEnum.None
                            ' In mode None a type code of 0 hides the field. Any other code shows
                            ' it, including codes with no formatted name.
                            Select Case QueryType
                                Case 0 : Return False
                                Case Else : Return True
                            End Select
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QueryType_General_Visible As Boolean
        Get
            ' Visibility for the General option of the type choice. Only a per-user Hide or Show
            ' changes it, and with this class's UserCodeCheckVisibility it returns True. The
            ' Report and MarketingList properties below follow the same rule.
            Select Case Me.UserCodeCheckVisibility("QueryType_General")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QueryType_Report_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QueryType_Report")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QueryType_MarketingList_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QueryType_MarketingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property QueryType_ToolTip As String
        Get
            Dim TT As String = UserDefinedToolTip("QueryType")
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("QueryType_ToolTip", "Enter Query Type")
            Return TT
        End Get
    End Property

#End Region 'Property Declare Template String (SERVICEPROPERTYPROPERTY) *********
#Region "Share"

    ''' <summary>
    ''' Share by default
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblQuery", "Share")>
    Public Property Share As Boolean
        Get
            ' Design mode and the no-data case both read False.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Share
            ElseIf LKQueryViewModel IsNot Nothing Then
                Return LKQueryViewModel.GetValue(Of Boolean)("Share")
            End If
            Return False
        End Get
        Set(value As Boolean)
            ' A Boolean has no Nothing case, so unlike the text setters every write is passed on
            ' once ItemModel is loaded.
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As Boolean = ItemModel.Share
                If ChangePropertyValue(ItemModel.Share, value, "Share") Then
                    RaisePropertyChanged("Share")
                End If
                PropertyModified("Share", PreviousValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property Share_Label As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("Share", LabelDesc) Then
            Else
                LabelDesc = XperiosLanguage.GetLanguageString("Share", "Share")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property Share_Visible As Boolean
        Get
            ' UserCodeCheckVisibility returns Hide for Share unless the current customer number is
            ' 100001. In that case ViewMode is ignored and Share is shown even when it is False.
            Select Case Me.UserCodeCheckVisibility("Share")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Share_ToolTip As String
        Get
            Dim TT As String = UserDefinedToolTip("Share")
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("Share_ToolTip", "Enter Share")
            Return TT
        End Get
    End Property

#End Region 'Property Declare Template String (SERVICEPROPERTYPROPERTY) *********
#Region "Tags"

    ''' <summary>
    ''' Query Tags used for identification
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblQuery", "Tags", MaxLength:=4000)>
    Public Property Tags As String
        Get
            ' Tags are one free-text string here; this class does not split or parse them.
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Tags
            ElseIf LKQueryViewModel IsNot Nothing Then
                Return LKQueryViewModel.GetValue(Of String)("Tags")
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim PreviousValue As String = ItemModel.Tags
                If ChangePropertyValue(ItemModel.Tags, value, "Tags") Then
                    RaisePropertyChanged("Tags")
                End If
                PropertyModified("Tags", PreviousValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property Tags_Label As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("Tags", LabelDesc) Then
            Else
                LabelDesc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewActionsEnum.None
                            ' Hidden in mode None when there are no tags.
                            If Tags = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Tags_ToolTip As String
        Get
            Dim TT As String = UserDefinedToolTip("Tags")
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            Return TT
        End Get
    End Property

#End Region 'Property Declare Template String (SERVICEPROPERTYPROPERTY) *********
#Region "AbbrvDsc"

    ''' <summary>
    ''' Abbreviation of the DisplayName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property AbbrvDsc As String
        Get
            ' Design mode shows "AB". Otherwise a custom abbreviation from GetAbbrv wins. When
            ' that is empty, the lookup view model's abbreviation is used if there is one; if not,
            ' CoreFunctions.GetAbbreviation derives one from DisplayName.
            If Bootstrapper.IsDesignMode Then Return "AB"
            Dim CalcVal As String = GetAbbrv()
            If CalcVal = "" Then
                If LKViewModel Is Nothing Then
                    CalcVal = CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    CalcVal = LKViewModel.AbbrvDsc
                End If
            End If
            Return CalcVal
        End Get
    End Property
#End Region 'Property Declare Template String (SERVICEPROPERTYPROPERTY) *********
#Region "DisplayName"

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Precedence starts with the custom name from GetDisplayName. Next, with no lookup
            ' view model, comes the QueryDsc title, or "Adding New Record" for a new model with an
            ' empty title. With a lookup view model, its DisplayName is used even if ItemModel is
            ' also loaded. For example, a new record with QueryDsc "" shows "Adding New Record".
            Dim CalcVal As String = GetDisplayName()
            If CalcVal = "" Then
                If LKViewModel Is Nothing Then
                    CalcVal = If(Me.QueryDsc Is Nothing, "", Me.QueryDsc)
                    If CalcVal = "" AndAlso ItemModel IsNot Nothing Then
                        If ItemModel.IsAdded Then
                            CalcVal = "Adding New Record"
                        End If
                    End If
                Else
                    CalcVal = LKViewModel.DisplayName
                End If
            End If
            Return CalcVal
        End Get
    End Property

#End Region 'Property Declare Template String (SERVICEPROPERTYPROPERTY) *********
#Region "Extension Properties"

    ''' <summary>
    ''' Provides access to Typed LookupValueViewModel
    ''' </summary>
    Public ReadOnly Property LKQueryViewModel As LKQueryViewModel
        Get
            ' CType returns Nothing when LKViewModel is Nothing and throws InvalidCastException if
            ' it holds a different lookup type. Every field getter reaches the lookup row through
            ' this cast.
            Return CType(LKViewModel, LKQueryViewModel)
        End Get
    End Property

#End Region 'Property Declare Template String (SERVICEPROPERTYPROPERTY) *********

#Region "Parent RecordCardViewModel"

    ''' <summary>
    ''' Backing field for ParentExtractViewModel. It is set by SetParentExtractViewModel.
    ''' </summary>
    Dim _ParentExtractViewModel As QueryViewModel

    Private Property ParentExtractViewModel() As QueryViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As QueryViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property

#End Region

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Only the base constructor runs. Root and parent are not set, and InitialiseViewModel is not
    ''' called as it is in the other constructor.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Root, parent and the complex flag are all assigned before InitialiseViewModel runs, so
    ''' initialisation sees them.
    ''' </summary>
    Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

#End Region

#Region "Database Access"

    ''' <summary>
    ''' A query has no lookup values to set, so this just reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Used to Set Labels
    ''' </summary>
    ''' <param name="ParentExtractViewModel"></param>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' Stores the argument in the private property. It arrives typed as
        ' IRecordCardBaseViewModel and is converted to QueryViewModel on assignment.
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()
        'Empty as no Child/ren ViewModel
    End Sub

    ''' <summary>
    ''' Goes through the QueryID setter. It therefore takes effect only once ItemModel is loaded,
    ''' and it raises notification and modification tracking like a user edit.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.QueryID = ID
    End Sub

    ''' <summary>
    ''' Fixed captions with no per-user override, unlike the field labels. Each looks up its own key
    ''' with an English default.
    ''' </summary>
    Public ReadOnly Property QueryItem_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("QueryItem_Label", "Query Item Detail")
        End Get
    End Property

    Public ReadOnly Property ItemList_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("ItemList_Label", "List of Items on Form")
        End Get
    End Property

    Public ReadOnly Property PredicateDesc_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("PredicateDesc_Label", "Predicate Desc :")
        End Get
    End Property

    Public ReadOnly Property Predicate_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Predicate_Label", "Predicate :")
        End Get
    End Property

    ''' <summary>
    ''' Adds ability to reset Additional Property lists before loading
    ''' </summary>
    Public Overrides Sub BeforeGetItem()
    End Sub

    ''' <summary>
    ''' Only Share has a rule here. It is left to the normal view-mode rules when the current
    ''' customer number is 100001 and hidden for every other customer. Every other name, including
    ''' the QuerySection_… and QueryType_… option keys, gets Notspecified.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "Share"
                ' The customer is read from XperiosViewModel.CurrentCustomerModel each time
                ' visibility is evaluated.
                If XperiosViewModel.CurrentCustomerModel.CustomerNo = 100001 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case Else
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
        End Select
    End Function

    ''' <summary>
    ''' The ID is stored first because the parameterless overload fetches by Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Loads the full record for Me.ID. IncludeDependantsMask is stored on the view model before
    ''' anything else.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        'Called when Invoking Command 
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' UpdateRequiredAsync decides whether a fetch is needed. When it returns False, the
        ' current ItemModel is kept and a new empty ServerReplyContext is returned.
        Dim reqUpdate As Boolean = Await UpdateRequiredAsync()
        If reqUpdate Then
            ' Lookups load before the record. For a query, LoadLookupsAsync only sets the flag and
            ' returns True.
            LookupsLoaded = Await LoadLookupsAsync()
            BeforeGetItem()
            ' UseMaster is passed through to the proxy. The second argument is False here, as in
            ' every QueryProxy this class creates.
            Dim reply = Await New QueryProxy(UseMaster, False).GetQueryModelAsync(ID)
            If reply.Success Then
                ' A successful call with no model means the ID was not found. The reply is turned
                ' into a failure whose error message includes the ID, and ItemModel is left
                ' untouched.
                If reply.Model Is Nothing Then
                    reply.ResultInformation = ""
                    reply.Success = False
                    reply.ErrorContext = New ErrorContext(String.Format("Query with ID {0} not found", Me.ID), "", "")
                    Return reply.ToServerReplyContext
                End If
                ' Assigning ItemModel switches every field getter from the lookup row to the full
                ' model.
                ItemModel = reply.Model
                ' Linked tables (none for a query) and then the after-load hook run only after
                ' ItemModel is set.
                Await LoadLinkedTablesAsync()
                Await AfterGetItemAsync()
                ' Cleared last so that loading and the after-load hook do not leave the view model
                ' marked as edited.
                Modified = False
            End If
            Return reply.ToServerReplyContext
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Runs only when LKViewModel is Nothing. It loads the lookup row rather than the full model.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        'Faster retrival for LU Item

        If LKViewModel Is Nothing Then
            ' Using disposes the proxy when the block ends, including when an exception is thrown.
            Using cnn As New QueryProxy(UseMaster, False)
                ' Fetches only the lookup row for ID.
                Dim reply As ServerLKModelReplyContext(Of LKQueryModel) = Await cnn.QueryLookupItemAsync(ID)
                If reply.Success Then
                    Dim VModel As LKQueryModel = reply.Model
                    ' On success the lookup model is wrapped in a new LKQueryViewModel. The field
                    ' getters read from it while ItemModel is still Nothing.
                    LKViewModel = New LKQueryViewModel With {
                   .LKQueryModel = VModel
                    }
                    Await LoadLookupsAsync()
                End If
                ' The proxy's reply is returned as it is. On failure LKViewModel stays Nothing, so
                ' a later call tries again.
                Return reply
            End Using
        Else
            ' An existing lookup view model is kept, and an empty context is returned.
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' No linked tables to load; returns an already completed empty context.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        'Do Nothing
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#Region "Save/Update"

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' The process-level before hook controls the whole save. If it fails, nothing is sent and
        ' its reply is returned.
        Dim reply = Await BeforeUpdateProcessUserCodeAsync()

        If reply.Success Then
            ' One proxy serves the server update and is then passed to UpdateLKDataAsync for the
            ' sync and lookup calls.
            Dim cnn As New QueryProxy(UseMaster, False)

            ' An unchanged record skips the server update and the lookup refresh. It still reaches
            ' the process-level after hook.
            If ItemModel.IsAddedOrModifiedOrDeleted() Then
                reply = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages is raised before the server call and UpdateProgress only after it
                ' returns, whatever the outcome.
                UpdateStages = UpdateStages + 1
                ' Sends ItemModel through the proxy. This reply decides whether the record-level
                ' after hook and the lookup refresh run.
                reply = Await cnn.UpdateQueryModelAsync(ItemModel)
                UpdateProgress = UpdateProgress + 1
                If reply.Success Then
                    reply = Await AfterUpdateUserCodeAsync()
                End If

                If reply.Success Then
                    Modified = False

                    'Update LU for myself and any other list views etc
                    Dim CurrentLKVMC As LKQueryViewModelCollection = Nothing
                    ' A lookup collection is refreshed only if the console's current display
                    ' container holds one of the query type. Otherwise CurrentLKVMC stays Nothing
                    ' and UpdateLKDataAsync only updates the sync store.
                    If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKQueryViewModelCollection Then
                        CurrentLKVMC = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKQueryViewModelCollection)
                    End If
                    ' Runs while ItemModel still carries the WasAdded, WasAddedOrModified and
                    ' WasDeleted flags that UpdateLKDataAsync branches on. AcceptAllChanges comes
                    ' afterwards.
                    Await UpdateLKDataAsync(cnn, CurrentLKVMC)
                    If CurrentLKVMC IsNot Nothing Then
                        ' Refreshes the collection's list after UpdateLKDataAsync has added,
                        ' replaced or removed entries.
                        CurrentLKVMC.RefreshLookupList()
                    End If
                    ' Notifies bindings to LKViewModel after the lookup collection has been
                    ' updated.
                    RaisePropertyChanged("LKViewModel")
                    ' Called only after the lookup and sync updates that read the model's change
                    ' flags.
                    ItemModel.AcceptAllChanges()
                End If
            End If

            ' Reached for unchanged records too, as long as every earlier stage that ran
            ' succeeded.
            If reply.Success Then
                reply = Await AfterUpdateProcessUserCodeAsync()
            End If

        End If

        ' Returns the reply of the last stage that ran.
        Return reply
    End Function

#End Region

#Region "Lookup"

    ''' <summary>
    ''' Updates the LK Data and the given Lookup Collection
    ''' </summary>
    ''' <param name="QueryProxy"></param>
    ''' <param name="LKQueryViewModelCollection"></param>
    ''' <returns></returns>
    Public Async Function UpdateLKDataAsync(QueryProxy As QueryProxy, LKQueryViewModelCollection As LKQueryViewModelCollection) As Task
        ' Branches on the model's flags after saving. Added or modified records are pushed to the
        ' sync store and mirrored into the lookup list; deleted ones are removed from the list and
        ' then from the sync store.
        If ItemModel.WasAddedOrModified Then
            ' Builds a separate QueryModel from this view model's properties instead of passing
            ' ItemModel. Only the fields set here are filled; other QueryModel members keep their
            ' defaults.
            Dim VModel As New QueryModel With {
                .QueryID = QueryID,
                .QueryDsc = QueryDsc,
                .QueryFullDsc = QueryFullDsc,
                .Share = Share
                }
            ' QueryType.Value and QuerySection.Value below throw InvalidOperationException when
            ' the nullable is empty, so both codes must be set on the saved record before this
            ' runs.
            VModel.QueryType = QueryType.Value
            VModel.Tags = Tags
            VModel.Author = Author
            VModel.QuerySQL = QuerySQL
            VModel.QuerySection = QuerySection.Value
            VModel.QuerySubSection = QuerySubSection
            VModel.Archive = Archive
            ' The sync-store update finishes before the lookup list is touched.
            Await QueryProxy.UpdateQueryToSyncAsync(True, VModel)
            'Could Be Move/Copy (In/Out/Within/Across Parent) so need complete update
            If LKQueryViewModelCollection IsNot Nothing Then
                ' Re-reads the lookup row from the server rather than building it locally, so the
                ' list shows the server's copy of the saved record.
                Dim LKVMReply = Await QueryProxy.QueryLookupItemAsync(QueryID)
                If LKVMReply.Success Then
                    If LKVMReply.Model IsNot Nothing Then
                        Dim LKVM As LKQueryModel = LKVMReply.Model
                        ' A new record gets a new lookup entry that is appended and made current.
                        ' If VMLK is Nothing the entry is not added.
                        If ItemModel.WasAdded Then
                            If LKQueryViewModelCollection.VMLK IsNot Nothing Then
                                Dim NewLKVM As New LKQueryViewModel With {.LKQueryModel = LKVM}
                                LKQueryViewModelCollection.VMLK.Add(NewLKVM)
                                Await LKQueryViewModelCollection.SetCurrentLKViewModelAsync(NewLKVM)
                            End If
                        Else
                            ' A modified record replaces the model of the existing entry with the
                            ' same QueryID. If no entry matches, the list is left as it is.
                            If LKQueryViewModelCollection IsNot Nothing AndAlso LKQueryViewModelCollection.VMLK IsNot Nothing Then
                                Dim LKVVM As LKQueryViewModel = LKQueryViewModelCollection.VMLK.Where(Function(m) m.LKQueryModel.QueryID = QueryID).FirstOrDefault
                                If LKVVM IsNot Nothing Then
                                    LKVVM.LKQueryModel = LKVM
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            Dim LKVVM As LKQueryViewModel = Nothing
            If LKQueryViewModelCollection IsNot Nothing Then
                ' For a delete, the entry with this QueryID is found and removed from VMLK. Then
                ' the current item is cleared when VMFilteredLK is empty; otherwise the selection
                ' is set to index -1.
                LKVVM = LKQueryViewModelCollection.VMLK.Where(Function(m) m.LKQueryModel.QueryID = QueryID).FirstOrDefault
                Dim VLKVM As LKQueryModel = LKVVM.LKQueryModel
                LKQueryViewModelCollection.VMLK.Remove(LKVVM)
                If LKQueryViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKQueryViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKQueryViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The sync-store delete runs after the list update. It also runs when no collection
            ' was passed.
            Await QueryProxy.DeleteQueryToSyncAsync(True, QueryID)
        End If
    End Function

    ''' <summary>
    ''' Updates the LK Data (Collection dependent on Context)
    ''' </summary>
    ''' <param name="QueryProxy"></param>
    ''' <returns></returns>
    Public Async Function UpdateLKDataAsync(QueryProxy As QueryProxy) As Task
        ' Update for the sync store only: it writes the same fields, or deletes the record there,
        ' without touching any lookup list. The same .Value preconditions on QueryType and
        ' QuerySection apply.
        If ItemModel.WasAddedOrModified Then
            Dim VModel As New QueryModel With {
                .QueryID = QueryID,
                .QueryDsc = QueryDsc,
                .QueryFullDsc = QueryFullDsc,
                .Share = Share
                }
            VModel.QueryType = QueryType.Value
            VModel.Tags = Tags
            VModel.Author = Author
            VModel.QuerySQL = QuerySQL
            VModel.QuerySection = QuerySection.Value
            VModel.QuerySubSection = QuerySubSection
            VModel.Archive = Archive
            ' Awaited, so the caller continues only after the sync-store update completes.
            Await QueryProxy.UpdateQueryToSyncAsync(True, VModel)
        ElseIf ItemModel.WasDeleted Then
            ' Deletes the record from the sync store by QueryID.
            Await QueryProxy.DeleteQueryToSyncAsync(True, QueryID)
        End If
    End Function

#End Region

    ''' <summary>
    ''' A query has no lookup lists to load. This sets LookupsLoaded and reports True, which
    ''' GetItemAsync also assigns to LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(Of Boolean)(True)
    End Function

#End Region 'Database Access

End Class
