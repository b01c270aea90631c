' Partial view-model members expose an issue's Rating and ResolvedDate, four lookup lists, and
' read-only details of the contact the issue is allocated to, each with label, visibility and
' tooltip companions for binding. Getters read from the loaded ItemModel when there is one,
' otherwise from the lookup view model held in LKViewModel, and return fixed placeholders when
' Bootstrapper.IsDesignMode is set. Setters write only to ItemModel, then mark the model, this
' item and any attached parent collection as modified, and report the old value through
' PropertyModified. Lookup lists and RootViewModel come from the parent collection whenever one is
' set. The constructor sets the collection, model and lookup view model that these getters read,
' then calls InitialiseViewModel.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading

Partial Public Class IssueViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

#Region "Model"
    ''' <summary>
    ''' Rating is read from a fixed order of sources: design mode gives 1, a loaded ItemModel gives
    ''' its stored byte, a lookup-only row gives the "Rating" column through
    ''' LKIssueViewModel.GetValue, and with neither source the result is 0. Byte limits the value to
    ''' 0 through 255.
    ''' </summary>
    <VSEditor("tblIssue", "Rating")>
    Public Property Rating As Byte
        Get
            ' The design-mode test comes first so a visual designer, which has no model or lookup
            ' loaded, still gets a value to render.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Rating
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                ' The column is named by a string, so it must match the lookup's column name
                ' exactly; a mismatch is not caught at compile time.
                Return Me.LKIssueViewModel.GetValue(Of Byte)("Rating")
            Else
                Return 0
            End If
        End Get
        Set(value As Byte)
            ' Writes happen only when an ItemModel is loaded. When the item was built from a
            ' lookup row alone, assigning Rating has no effect and raises no notification.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue writes into
                ' ItemModel.Rating, because PropertyModified below must receive the value as it
                ' was before the assignment.
                Dim lOldValue As Byte = ItemModel.Rating
                ' The Rating notification is raised only when ChangePropertyValue returns True.
                ' The steps after this block run on every assignment, including one that repeats
                ' the current value.
                If Me.ChangePropertyValue(Of Byte)(ItemModel.Rating, value, "Rating") Then
                    RaisePropertyChanged("Rating")
                End If
                ' MarkAsModified is reached through a BaseModel cast, so ItemModel must derive
                ' from BaseModel or DirectCast throws InvalidCastException.
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                ' Only an attached item flags its collection. The cast assumes ParentCollection is
                ' a ListBaseViewModelCollection(Of IssueViewModel). A detached item leaves the
                ' collection's Modified flag as it was.
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IssueViewModel)).Modified = True
                End If
                Modified = True
                ' PropertyModified receives the property name and the value from before the
                ' assignment, so a handler can compare it with the value now held in ItemModel.
                Me.PropertyModified(Of Byte)("Rating", lOldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A user override wins when UserGetLabelDsc returns True and fills lLabel. Otherwise the label
    ''' is the language string keyed "Rating", and the second argument is the fallback text.
    ''' </summary>
    Public ReadOnly Property Rating_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("Rating", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("Rating", "Rating")
            End If
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' A user visibility rule of Hide or Show decides outright. With no rule, Rating is shown in
    ''' every view mode, and any other enum value hides it.
    ''' </summary>
    Public ReadOnly Property Rating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' An empty user tooltip triggers the language lookup. In Visual Basic a Nothing string also
    ''' compares equal to "", so a missing tooltip falls back as well.
    ''' </summary>
    Public ReadOnly Property Rating_ToolTip As String
        Get
            Dim lToolTip As String = UserDefinedToolTip("Rating")
            If lToolTip = "" Then
                lToolTip = XperiosLanguage.GetLanguageString("Rating_ToolTip", "Enter Rating")
            End If
            Return lToolTip
        End Get
    End Property

    ''' <summary>
    ''' A user formatter wins when UserGetFormattedValue returns True. Otherwise a set date is
    ''' rendered in the current UI culture as two-digit day, abbreviated month name and two-digit
    ''' year joined by hyphens. An unset date gives an empty string, never Nothing.
    ''' </summary>
    Public ReadOnly Property ResolvedDate_Formatted As String
        Get
            Dim lFormatted As String = ""
            If Not UserGetFormattedValue("ResolvedDate", lFormatted) Then
                If ResolvedDate.HasValue Then
                    lFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ResolvedDate)
                End If
            End If
            Return lFormatted
        End Get
    End Property
    ''' <summary>
    ''' ResolvedDate uses the same source order as Rating, but an absent date is Nothing in every
    ''' branch rather than a default value. ResolvedDate_IsChecked and ResolvedDate_Visible test for
    ''' that Nothing.
    ''' </summary>
    <VSEditor("tblIssue", "ResolvedDate")>
    Public Property ResolvedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this literal by the current culture's rules; the branch runs only
                ' in the designer.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ResolvedDate.HasValue Then
                    Return ItemModel.ResolvedDate
                Else
                    Return Nothing
                End If
            ElseIf Me.LKIssueViewModel IsNot Nothing Then
                Return Me.LKIssueViewModel.GetValue(Of Date?)("ResolvedDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' As with Rating, only a loaded ItemModel can be written. An assignment with only a
            ' lookup row has no effect.
            If ItemModel IsNot Nothing Then
                Dim lOldValue As Date? = ItemModel.ResolvedDate
                ' A changed date also raises notifications for the formatted text and for
                ' visibility, because both are computed from ResolvedDate and bindings would
                ' otherwise keep stale values.
                If Me.ChangePropertyValue(Of Date?)(ItemModel.ResolvedDate, value, "ResolvedDate") Then
                    RaisePropertyChanged("ResolvedDate")
                    RaisePropertyChanged("ResolvedDate_Formatted")
                    RaisePropertyChanged("ResolvedDate_Visible")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of IssueViewModel)).Modified = True
                End If
                Modified = True
                ' The old date may be Nothing, and PropertyModified receives it as an empty Date?.
                Me.PropertyModified(Of Date?)("ResolvedDate", lOldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The override key and the language key are both "ResolvedDate", and "Resolved Date" is the
    ''' fallback text.
    ''' </summary>
    Public ReadOnly Property ResolvedDate_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("ResolvedDate", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("ResolvedDate", "Resolved Date")
            End If
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' Presents ResolvedDate as a check box: the box is checked exactly when a date is set.
    ''' </summary>
    Public Property ResolvedDate_IsChecked As Boolean
        Get
            ' Reads through the ResolvedDate getter, so in design mode the box shows checked, and
            ' with neither a model nor a lookup it shows unchecked.
            Return ResolvedDate.HasValue
        End Get
        Set(value As Boolean)
            Dim lOldValue As Boolean
            lOldValue = ResolvedDate.HasValue
            ' Checking always stores today's date, with the time removed by .Date, and replaces
            ' any date already present; unchecking clears it to Nothing. Both paths go through the
            ' ResolvedDate setter, which marks the model, item and collection as modified.
            If value Then
                ResolvedDate = New Date?(Date.Now.Date)
            Else
                ResolvedDate = Nothing
            End If
            ' These notifications and the PropertyModified call run on every assignment. That
            ' includes the case where ItemModel is Nothing and the date stayed as it was.
            RaisePropertyChanged("ResolvedDate_IsChecked")
            RaisePropertyChanged("ResolvedDate_Visible")
            ' The reported old value is the checked state taken before ResolvedDate was assigned,
            ' not the old date.
            Me.PropertyModified(Of Boolean)("ResolvedDate_IsChecked", lOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' With no user rule, View mode hides the field while no date is set. Any other ViewMode shows
    ''' it, so a date can be entered.
    ''' </summary>
    Public ReadOnly Property ResolvedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResolvedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ResolvedDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Uses the same fallback as Rating_ToolTip, with language key "ResolvedDate_ToolTip".
    ''' </summary>
    Public ReadOnly Property ResolvedDate_ToolTip As String
        Get
            Dim lToolTip As String = UserDefinedToolTip("ResolvedDate")
            If lToolTip = "" Then
                lToolTip = XperiosLanguage.GetLanguageString("ResolvedDate_ToolTip", "Enter Resolved Date")
            End If
            Return lToolTip
        End Get
    End Property

    ''' <summary>
    ''' Gives a typed view of the base LKViewModel. DirectCast returns Nothing when LKViewModel is
    ''' Nothing and throws InvalidCastException when it holds another lookup type.
    ''' </summary>
    Public ReadOnly Property LKIssueViewModel As LKIssueViewModel
        Get
            Return DirectCast(LKViewModel, LKIssueViewModel)
        End Get
    End Property

    ''' <summary>
    ''' The root is found through the parent collection, so an item built without a collection has
    ''' no root and returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

#Region "Lookups"
    ''' <summary>
    ''' While a parent collection exists, the getter returns the collection's list. The backing
    ''' field m_IssueAreaLK, which the setter writes, is read only when ParentCollection is Nothing.
    ''' </summary>
    Public Property IssueAreaLK As List(Of LKIssueAreaViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.IssueAreaLK
            Else
                Return m_IssueAreaLK
            End If
        End Get
        Set(value As List(Of LKIssueAreaViewModel))
            ' The notification names "IssueArea" rather than the list property itself. It is
            ' raised only when ChangePropertyValue returns True, and an empty string is passed as
            ' that call's property name.
            If Me.ChangePropertyValue(Of List(Of LKIssueAreaViewModel))(m_IssueAreaLK, value, "") Then
                RaisePropertyChanged("IssueArea")
            End If
        End Set
    End Property
    ''' <summary>
    ''' GetAvailableLK is tried first, and its result is copied with ToList, so each read returns a
    ''' new list. If it returns Nothing, the full IssueAreaLK list is passed to FilterLookup under
    ''' the name "IssueArea". With no list at all, the result is Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableIssueAreaLK As List(Of LKIssueAreaViewModel)
        Get
            Dim lAvailableIssueAreaLK As IEnumerable(Of LKIssueAreaViewModel)
            lAvailableIssueAreaLK = Me.GetAvailableLK(Of LKIssueAreaViewModel)()
            If lAvailableIssueAreaLK IsNot Nothing Then
                Return lAvailableIssueAreaLK.ToList
            Else
                If Me.IssueAreaLK IsNot Nothing Then
                    Return Me.FilterLookup(Of LKIssueAreaViewModel)("IssueArea", Me.IssueAreaLK)
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Follows the same sharing rule as IssueAreaLK: the collection's list while a collection is
    ''' set, m_IssueClassificationLK otherwise.
    ''' </summary>
    Public Property IssueClassificationLK As List(Of LKIssueClassificationViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.IssueClassificationLK
            Else
                Return m_IssueClassificationLK
            End If
        End Get
        Set(value As List(Of LKIssueClassificationViewModel))
            If Me.ChangePropertyValue(Of List(Of LKIssueClassificationViewModel))(m_IssueClassificationLK, value, "") Then
                RaisePropertyChanged("IssueClassification")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Uses the same three-step resolution as AvailableIssueAreaLK, filtering under the name
    ''' "IssueClassification".
    ''' </summary>
    Public ReadOnly Property AvailableIssueClassificationLK As List(Of LKIssueClassificationViewModel)
        Get
            Dim lAvailableIssueClassificationLK As IEnumerable(Of LKIssueClassificationViewModel)
            lAvailableIssueClassificationLK = Me.GetAvailableLK(Of LKIssueClassificationViewModel)()
            If lAvailableIssueClassificationLK IsNot Nothing Then
                Return lAvailableIssueClassificationLK.ToList
            Else
                If Me.IssueClassificationLK IsNot Nothing Then
                    Return Me.FilterLookup(Of LKIssueClassificationViewModel)("IssueClassification", Me.IssueClassificationLK)
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Taken from the parent collection when one is present. A value assigned here is visible
    ''' through this getter only while ParentCollection is Nothing.
    ''' </summary>
    Public Property IssueSeverityLK As List(Of LKIssueSeverityViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.IssueSeverityLK
            Else
                Return m_IssueSeverityLK
            End If
        End Get
        Set(value As List(Of LKIssueSeverityViewModel))
            If Me.ChangePropertyValue(Of List(Of LKIssueSeverityViewModel))(m_IssueSeverityLK, value, "") Then
                RaisePropertyChanged("IssueSeverity")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Uses the same resolution order, filtering under "IssueSeverity".
    ''' </summary>
    Public ReadOnly Property AvailableIssueSeverityLK As List(Of LKIssueSeverityViewModel)
        Get
            Dim lAvailableIssueSeverityLK As IEnumerable(Of LKIssueSeverityViewModel)
            lAvailableIssueSeverityLK = Me.GetAvailableLK(Of LKIssueSeverityViewModel)()
            If lAvailableIssueSeverityLK IsNot Nothing Then
                Return lAvailableIssueSeverityLK.ToList
            Else
                If Me.IssueSeverityLK IsNot Nothing Then
                    Return Me.FilterLookup(Of LKIssueSeverityViewModel)("IssueSeverity", Me.IssueSeverityLK)
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Follows the same sharing rule, with backing field m_IssueTeamLK.
    ''' </summary>
    Public Property IssueTeamLK As List(Of LKIssueTeamViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.IssueTeamLK
            Else
                Return m_IssueTeamLK
            End If
        End Get
        Set(value As List(Of LKIssueTeamViewModel))
            If Me.ChangePropertyValue(Of List(Of LKIssueTeamViewModel))(m_IssueTeamLK, value, "") Then
                RaisePropertyChanged("IssueTeam")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Uses the same resolution order, filtering under "IssueTeam".
    ''' </summary>
    Public ReadOnly Property AvailableIssueTeamLK As List(Of LKIssueTeamViewModel)
        Get
            Dim lAvailableIssueTeamLK As IEnumerable(Of LKIssueTeamViewModel)
            lAvailableIssueTeamLK = Me.GetAvailableLK(Of LKIssueTeamViewModel)()
            If lAvailableIssueTeamLK IsNot Nothing Then
                Return lAvailableIssueTeamLK.ToList
            Else
                If Me.IssueTeamLK IsNot Nothing Then
                    Return Me.FilterLookup(Of LKIssueTeamViewModel)("IssueTeam", Me.IssueTeamLK)
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
#End Region

#Region "Allocated To Contact"
    ''' <summary>
    ''' Each property in this region is read-only and reads one column of
    ''' AllocatedToContactID_ContactLK through the null-conditional operator. Each therefore yields
    ''' Nothing when no contact is resolved, and a bracketed placeholder in design mode.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property AllocatedToContactID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                ' AllocatedToContactID_ContactLK is read on every call, so the field always
                ' reflects whichever contact that member currently returns.
                Return AllocatedToContactID_ContactLK?.ContactName
            End If
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_ContactName_Label As String
        Get
            Dim lLabel As String = ""
            ' The user override is looked up under the prefixed name
            ' "AllocatedToContactID_ContactName", but the language fallback uses the bare column
            ' key "ContactName".
            If Not UserGetLabelDsc("AllocatedToContactID_ContactName", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' In View mode an empty name hides the field. Because Visual Basic's = treats Nothing as equal
    ''' to "", a missing contact hides it too. Any other ViewMode shows it.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AllocatedToContactID_ContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Individual is Boolean, not Boolean?, so If(..., False) turns a missing contact into False.
    ''' That result cannot be told apart from a contact marked as not individual.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property AllocatedToContactID_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(AllocatedToContactID_ContactLK?.Individual, False)
            End If
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_Individual_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("AllocatedToContactID_Individual", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' With no user rule, Individual is shown in every view mode, unlike the string fields, which
    ''' hide when empty in View mode.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Title follows the ContactName pattern: Nothing without a contact, placeholder text in design
    ''' mode.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property AllocatedToContactID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                Return AllocatedToContactID_ContactLK?.Title
            End If
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_Title_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("AllocatedToContactID_Title", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' In View mode Title is hidden when empty or Nothing, for example for a contact with no title
    ''' recorded.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AllocatedToContactID_Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FirstName is returned exactly as stored in the contact lookup.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property AllocatedToContactID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return AllocatedToContactID_ContactLK?.FirstName
            End If
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_FirstName_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("AllocatedToContactID_FirstName", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' The same View-mode rule applies to each name field separately, so a contact with a LastName
    ''' but no FirstName shows only the fields that hold text.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AllocatedToContactID_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value is not trimmed, so a middle name of spaces counts as non-empty and stays visible
    ''' in View mode.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property AllocatedToContactID_MiddleName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            Else
                Return AllocatedToContactID_ContactLK?.MiddleName
            End If
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_MiddleName_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("AllocatedToContactID_MiddleName", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AllocatedToContactID_MiddleName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LastName uses the same projection; the label override key is the prefixed name and the
    ''' language key is "LastName".
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property AllocatedToContactID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return AllocatedToContactID_ContactLK?.LastName
            End If
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_LastName_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("AllocatedToContactID_LastName", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AllocatedToContactID_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' KnownAs is a separate column from FirstName, and nothing here falls back from one to the
    ''' other.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property AllocatedToContactID_KnownAs As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            Else
                Return AllocatedToContactID_ContactLK?.KnownAs
            End If
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_KnownAs_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("AllocatedToContactID_KnownAs", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AllocatedToContactID_KnownAs = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email and WorkEmail are separate columns with separate override keys, so a user rule that
    ''' hides one leaves the other as configured.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property AllocatedToContactID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                Return AllocatedToContactID_ContactLK?.Email
            End If
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_Email_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("AllocatedToContactID_Email", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AllocatedToContactID_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' WorkEmail has the same Nothing-when-no-contact behaviour as the other contact fields.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property AllocatedToContactID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            Else
                Return AllocatedToContactID_ContactLK?.WorkEmail
            End If
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_WorkEmail_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("AllocatedToContactID_WorkEmail", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AllocatedToContactID_WorkEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The URL is returned as stored; nothing here checks or formats it.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property AllocatedToContactID_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            Else
                Return AllocatedToContactID_ContactLK?.WebSiteURL
            End If
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_WebSiteURL_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("AllocatedToContactID_WebSiteURL", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AllocatedToContactID_WebSiteURL = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LandLine1 and LandLine2 each have their own label and visibility keys, built as
    ''' "AllocatedToContactID_" plus the column name. UserGetLabelDsc and UserCodeCheckVisibility
    ''' receive those keys.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property AllocatedToContactID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                Return AllocatedToContactID_ContactLK?.LandLine1
            End If
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_LandLine1_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("AllocatedToContactID_LandLine1", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AllocatedToContactID_LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LandLine2 is hidden in View mode when empty, independently of LandLine1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property AllocatedToContactID_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            Else
                Return AllocatedToContactID_ContactLK?.LandLine2
            End If
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_LandLine2_Label As String
        Get
            Dim lLabel As String = ""
            If Not UserGetLabelDsc("AllocatedToContactID_LandLine2", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property AllocatedToContactID_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AllocatedToContactID_LandLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mobile1 uses the same projection: placeholder in design mode, Nothing without a contact.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property AllocatedToContactID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return AllocatedToContactID_ContactLK?.Mobile1
            End If
        End Get
    End Property
#End Region

#End Region

#End Region

    ''' <summary>
    ''' All wiring fields are set before InitialiseViewModel is called, so that call already sees
    ''' the collection, model, lookup view model and attachment state.
    ''' </summary>
    Public Sub New(ParentCollection As IssueViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        ParentListCollection = ParentCollection
        ' The null-conditional read accepts a Nothing collection and leaves ParentViewModel
        ' Nothing for a standalone item.
        ParentViewModel = ParentCollection?.ParentViewModel
        ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching adds this item to the collection's VmList. The dereference has no null guard,
        ' so Attach = True expects ParentCollection to be set.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is set before InitialiseViewModel, so the value is already in place during
        ' that call.
        ItemTypeDsc = "Issues"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Supplies a fresh LKIssueViewModel over an empty LKIssueModel and stores it in LKViewModel.
    ''' The LKIssueViewModel property's DirectCast then succeeds, and the Rating and ResolvedDate
    ''' getters can read from it when no ItemModel is loaded.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim lLKViewModel As New LKIssueViewModel With {.LKIssueModel = New LKIssueModel()}
        LKViewModel = lLKViewModel
    End Sub

End Class
