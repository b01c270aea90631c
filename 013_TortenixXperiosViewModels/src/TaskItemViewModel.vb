' Exposes one task record to a data-bound UI. Each column gets a value property and companion
' Label, ToolTip and Visible properties, and some also get IsChecked and Formatted properties.
' Reads come from the typed TaskItemModel when one is present, otherwise from LKTaskItemViewModel
' by column name, and in design mode from fixed values. Writes go only to ItemModel and follow one
' sequence: capture the old value, call ChangePropertyValue, raise notifications for the value and
' the properties derived from it, mark the model, the item and (if attached) the parent collection
' as modified, then report through PropertyModified. Labels, tooltips, formatting and visibility
' first consult user-code hooks, then fall back to XperiosLanguage strings or built-in rules.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Interfaces
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.XperiosUI


Partial Public Class TaskItemViewModel
    Inherits ListModifyItemBaseViewModel


#Region "RefObjects"

    Private m_RaisedByContactID_ContactLK As LKContactViewModel
    Private m_RelatesToContactID_ContactLK As LKContactViewModel
    Private m_CompletedByContactID_ContactLK As LKContactViewModel
    Private m_AssignedToContactID_ContactLK As LKContactViewModel
#End Region


#Region "Properties"

    ''' <summary>
    ''' Rebuilt from CoreFunctions.GetEnumList on every read and sorted by display text, so a list
    ''' bound to it shows task types alphabetically rather than in enum order.
    ''' </summary>
    Public ReadOnly Property TaskTypeEnums As IEnumerable(Of KeyValuePair(Of TaskItemModel.TaskTypeEnum, String))
        Get
            Dim l = CoreFunctions.GetEnumList(Of TaskItemModel.TaskTypeEnum)
            Return l.OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Bridges a selection control to TaskType. The getter looks up the pair whose key equals
    ''' TaskType in a freshly built list, and the setter stores only the key, ignoring the pair's
    ''' text.
    ''' </summary>
    Public Property SelectedTaskType As KeyValuePair(Of TaskItemModel.TaskTypeEnum, String)
        Get
            ' FirstOrDefault yields a default KeyValuePair, whose text is Nothing, when TaskType
            ' has no entry in the list, so the lookup never throws.
            Return TaskTypeEnums.Where(Function(x) x.Key = TaskType).FirstOrDefault
        End Get
        Set
            TaskType = value.Key
        End Set
    End Property

    ''' <summary>
    ''' Typed view of the base-class ParentListCollection. DirectCast returns Nothing when there is
    ''' no parent and throws InvalidCastException if the parent is some other collection type.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As TaskItemViewModelCollection
        Get
            Return DirectCast(Me.ParentListCollection, TaskItemViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed access to ItemModelBase. Every getter below tests it before the lookup source, and
    ''' every setter writes only through it, so an item without a model ignores assignments.
    ''' </summary>
    Public Shadows Property ItemModel() As TaskItemModel
        Get
            Return DirectCast(Me.ItemModelBase, TaskItemModel)
        End Get
        Set(ByVal value As TaskItemModel)
            Me.ItemModelBase = value
        End Set
    End Property

#Region "Model Properties"

    ''' <summary>
    ''' Reads fall through three sources in order: design mode, then the typed ItemModel, then
    ''' LKTaskItemViewModel, whose GetValue fetches the value by column name. With none of them
    ''' available, the result is Nothing.
    ''' </summary>
    <VSEditor("tblTaskItem", "AssignedToContactID")>
    Public Property AssignedToContactID As Guid?
        Get
            ' Checked first so a designer surface gets a value without any model or lookup being
            ' loaded.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf Me.ItemModel IsNot Nothing Then
                ' An absent ID comes back as Nothing, which AssignedToContactID_IsChecked and
                ' AssignedToContactID_Visible both read as not set.
                If Me.ItemModel.AssignedToContactID.HasValue Then
                    Return Me.ItemModel.AssignedToContactID
                Else
                    Return Nothing
                End If

            ElseIf Me.LKTaskItemViewModel IsNot Nothing Then
                Return Me.LKTaskItemViewModel.GetValue(Of Guid?)("AssignedToContactID")

            End If
            Return Nothing

        End Get
        Set(ByVal value As Guid?)
            ' Without an ItemModel the assignment is dropped silently, including for an item
            ' backed only by LKTaskItemViewModel.
            If Me.ItemModel IsNot Nothing Then
                ' Read before ChangePropertyValue so that PropertyModified receives the value from
                ' before the change.
                Dim OrigValue As Guid? = Me.ItemModel.AssignedToContactID
                ' Notifications go out only when ChangePropertyValue returns True. _Visible is
                ' included because in View mode it depends on whether the ID is Nothing. The
                ' _AssignedToContactIDLK name is notified so bindings to that lookup property
                ' refresh as well.
                If Me.ChangePropertyValue(Me.ItemModel.AssignedToContactID, value, "AssignedToContactID") Then
                    Me.RaisePropertyChanged("AssignedToContactID")
                    Me.RaisePropertyChanged("AssignedToContactID_Visible")
                    Me.RaisePropertyChanged("AssignedToContactID_AssignedToContactIDLK")
                End If
                ' These flags are set whether or not ChangePropertyValue reported a change.
                ' Assigning the same value again therefore still marks the model, this item and,
                ' when attached, the parent collection as modified.
                Me.ItemModel.MarkAsModified()
                ' ParentCollection is used only while Attached; a detached item updates only its
                ' own flags.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                ' Called last, once the model and the flags already hold the new state, with the
                ' value captured before the change.
                PropertyModified(Of Guid?)("AssignedToContactID", OrigValue, True)


            End If
        End Set
    End Property

    ''' <summary>
    ''' A label from UserGetLabelDsc wins when that call returns True and fills result. Otherwise
    ''' XperiosLanguage supplies the localized string for this key, using the given English text as
    ''' its default.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("AssignedToContactID", result) Then
                result = XperiosLanguage.GetLanguageString("AssignedToContactID", "Assigned To Contact ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion to the nullable ID: it is checked exactly when the ID is not Nothing.
    ''' </summary>
    Public Property AssignedToContactID_IsChecked As Boolean
        Get
            Return Me.AssignedToContactID IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            Dim OrigValue As Guid? = Me.AssignedToContactID
            Dim bOrig As Boolean = OrigValue IsNot Nothing
            ' Checking the box leaves the ID unchanged. Only unchecking acts, and it assigns
            ' Nothing through the AssignedToContactID setter so that setter's whole change
            ' sequence runs.
            If value = True Then
            Else
                Me.AssignedToContactID = Nothing
            End If
            ' Raised whether or not anything changed. Because the getter is derived from the ID,
            ' setting True while the ID is Nothing still reads back as False.
            Me.RaisePropertyChanged("AssignedToContactID_IsChecked")
            Me.RaisePropertyChanged("AssignedToContactID_Visible")

            ' Reports the checkbox state as it was before the change, derived from the ID, as a
            ' Boolean under the _IsChecked name.
            Me.PropertyModified(Of Boolean)("AssignedToContactID_IsChecked", bOrig, True)

        End Set
    End Property

    ''' <summary>
    ''' A Hide or Show from UserCodeCheckVisibility decides first. When it returns Notspecified,
    ''' View mode hides the field only while the ID is Nothing, and every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AssignedToContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.AssignedToContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value the Select Case does not
            ' list.
            Return False


        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip is tried first. VB's = treats Nothing as equal to "", so either a Nothing
    ''' or an empty result falls back to the localized _ToolTip key.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ToolTip As String
        Get
            Dim result As String
            result = Me.UserDefinedToolTip("AssignedToContactID")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("AssignedToContactID_ToolTip", "Enter Assigned To Contact ID")
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Same three-source read and guarded write sequence as AssignedToContactID, applied to the
    ''' nullable CompletedByContactID column.
    ''' </summary>
    <VSEditor("tblTaskItem", "CompletedByContactID")>
    Public Property CompletedByContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.CompletedByContactID.HasValue Then
                    Return Me.ItemModel.CompletedByContactID
                Else
                    Return Nothing
                End If

            ElseIf Me.LKTaskItemViewModel IsNot Nothing Then
                Return Me.LKTaskItemViewModel.GetValue(Of Guid?)("CompletedByContactID")

            End If
            Return Nothing

        End Get
        Set(ByVal value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim OrigValue As Guid? = Me.ItemModel.CompletedByContactID
                ' Alongside the value, notifies _Visible (View mode hides a Nothing ID) and the
                ' matching _CompletedByContactIDLK lookup name.
                If Me.ChangePropertyValue(Me.ItemModel.CompletedByContactID, value, "CompletedByContactID") Then
                    Me.RaisePropertyChanged("CompletedByContactID")
                    Me.RaisePropertyChanged("CompletedByContactID_Visible")
                    Me.RaisePropertyChanged("CompletedByContactID_CompletedByContactIDLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                PropertyModified(Of Guid?)("CompletedByContactID", OrigValue, True)


            End If
        End Set
    End Property

    ''' <summary>
    ''' Resolved like the other labels: the user label first, then the localized key with English
    ''' default text.
    ''' </summary>
    Public ReadOnly Property CompletedByContactID_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("CompletedByContactID", result) Then
                result = XperiosLanguage.GetLanguageString("CompletedByContactID", "Completed By Contact ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checked means CompletedByContactID is not Nothing. Setting True changes nothing; setting
    ''' False clears the ID through its setter.
    ''' </summary>
    Public Property CompletedByContactID_IsChecked As Boolean
        Get
            Return Me.CompletedByContactID IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            Dim OrigValue As Guid? = Me.CompletedByContactID
            Dim bOrig As Boolean = OrigValue IsNot Nothing
            If value = True Then
            Else
                Me.CompletedByContactID = Nothing
            End If
            Me.RaisePropertyChanged("CompletedByContactID_IsChecked")
            Me.RaisePropertyChanged("CompletedByContactID_Visible")

            Me.PropertyModified(Of Boolean)("CompletedByContactID_IsChecked", bOrig, True)

        End Set
    End Property

    Public ReadOnly Property CompletedByContactID_Visible As Boolean
        Get
            ' Same rule as the other optional fields: user code decides first, and View mode hides
            ' the field when the ID is Nothing.
            Select Case Me.UserCodeCheckVisibility("CompletedByContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.CompletedByContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False


        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_ToolTip As String
        Get
            Dim result As String
            result = Me.UserDefinedToolTip("CompletedByContactID")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("CompletedByContactID_ToolTip", "Enter Completed By Contact ID")
            End If
            Return result
        End Get
    End Property



    ''' <summary>
    ''' Display text for CompletedDate. UserGetFormattedValue may supply the whole string. Otherwise
    ''' the date is formatted as dd-MMM-yy in CurrentUICulture: day 7 gives "07-", followed by the
    ''' culture's abbreviated month name and the last two digits of the year.
    ''' </summary>
    Public ReadOnly Property CompletedDate_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue("CompletedDate", result) Then
            Else
                ' Without a completed date the result stays an empty string instead of formatting
                ' Nothing.
                If Me.CompletedDate IsNot Nothing Then
                    result = System.String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CompletedDate)
                End If
            End If
            Return result

        End Get

    End Property

    ''' <summary>
    ''' Nullable date column that follows the same read fallback and guarded write as the contact
    ''' IDs.
    ''' </summary>
    <VSEditor("tblTaskItem", "CompletedDate")>
    Public Property CompletedDate As Date?

        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")

            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.CompletedDate.HasValue Then
                    Return Me.ItemModel.CompletedDate
                Else
                    Return Nothing
                End If

            ElseIf Me.LKTaskItemViewModel IsNot Nothing Then
                ' On the lookup path the value is read by column name, so it is Nothing whenever
                ' the lookup has no date.
                Return Me.LKTaskItemViewModel.GetValue(Of Date?)("CompletedDate")

            End If
            Return Nothing

        End Get
        Set(ByVal value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim OrigValue As Date? = Me.ItemModel.CompletedDate
                ' Both _Formatted and _Visible are derived from this value, so both are notified
                ' along with it.
                If Me.ChangePropertyValue(Me.ItemModel.CompletedDate, value, "CompletedDate") Then
                    Me.RaisePropertyChanged("CompletedDate")
                    Me.RaisePropertyChanged("CompletedDate_Formatted")
                    Me.RaisePropertyChanged("CompletedDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                PropertyModified(Of Date?)("CompletedDate", OrigValue, True)


            End If
        End Set
    End Property

    ''' <summary>
    ''' The label key is the bare column name, with English text as the fallback.
    ''' </summary>
    Public ReadOnly Property CompletedDate_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("CompletedDate", result) Then
                result = XperiosLanguage.GetLanguageString("CompletedDate", "Completed Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the contact-ID checkboxes, checking this one writes a value. It stores today's date
    ''' with the time part removed by .Date, and it replaces any completed date already present.
    ''' Unchecking clears the date.
    ''' </summary>
    Public Property CompletedDate_IsChecked As Boolean
        Get
            Return Me.CompletedDate IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            Dim OrigValue As Date? = Me.CompletedDate
            Dim bOrig As Boolean = OrigValue IsNot Nothing
            If value = True Then
                Me.CompletedDate = Date.Now.Date
            Else
                Me.CompletedDate = Nothing
            End If
            Me.RaisePropertyChanged("CompletedDate_IsChecked")
            Me.RaisePropertyChanged("CompletedDate_Visible")

            Me.PropertyModified(Of Boolean)("CompletedDate_IsChecked", bOrig, True)

        End Set
    End Property

    ''' <summary>
    ''' In View mode the field is hidden while no completed date is set; in other modes it is shown
    ''' unless user code hides it.
    ''' </summary>
    Public ReadOnly Property CompletedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CompletedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.CompletedDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False


        End Get
    End Property

    Public ReadOnly Property CompletedDate_ToolTip As String
        Get
            Dim result As String
            result = Me.UserDefinedToolTip("CompletedDate")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("CompletedDate_ToolTip", "Enter Completed Date")
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' The attribute declares MaxLength 4000, but this setter does no length check. Reads follow
    ''' the usual order: design mode, ItemModel, then LKTaskItemViewModel.
    ''' </summary>
    <VSEditor("tblTaskItem", "Notes", MaxLength:=4000)>
    Public Property Notes As String

        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return ItemModel.Notes
            ElseIf Me.LKTaskItemViewModel IsNot Nothing Then
                Return Me.LKTaskItemViewModel.GetValue(Of String)("Notes")
            End If
            Return Nothing

        End Get
        Set(ByVal value As String)

            ' A Nothing assignment is ignored entirely, so Notes cannot be set back to Nothing
            ' through this property. An empty string is still written and marked as modified.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim OrigValue As String = ItemModel.Notes
                    ' Only the value itself is notified; Notes_Visible is not raised from this
                    ' setter.
                    If Me.ChangePropertyValue(Me.ItemModel.Notes, value, "Notes") Then
                        Me.RaisePropertyChanged("Notes")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True

                    PropertyModified(Of String)("Notes", OrigValue, True)


                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Notes_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Notes", result) Then
                result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Nothing and "" both compare equal to "" in VB, so View mode hides Notes
                        ' whenever it has no text.
                        If Me.Notes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False


        End Get
    End Property

    ''' <summary>
    ''' The fallback tooltip uses its own key, Notes_ToolTip, which is separate from the label key.
    ''' </summary>
    Public ReadOnly Property Notes_ToolTip As String
        Get
            Dim result As String
            result = Me.UserDefinedToolTip("Notes")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Non-nullable Guid column, so there is no HasValue test in the getter and no _IsChecked
    ''' companion.
    ''' </summary>
    <VSEditor("tblTaskItem", "RaisedByContactID")>
    Public Property RaisedByContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.RaisedByContactID

            ElseIf Me.LKTaskItemViewModel IsNot Nothing Then
                ' The lookup is asked for a non-nullable Guid by the column name.
                Return Me.LKTaskItemViewModel.GetValue(Of Guid)("RaisedByContactID")

            End If
            Return Nothing

        End Get
        Set(ByVal value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OrigValue As Guid = Me.ItemModel.RaisedByContactID
                ' No _Visible notification follows, because RaisedByContactID_Visible does not
                ' depend on the value.
                If Me.ChangePropertyValue(Me.ItemModel.RaisedByContactID, value, "RaisedByContactID") Then
                    Me.RaisePropertyChanged("RaisedByContactID")
                    Me.RaisePropertyChanged("RaisedByContactID_RaisedByContactIDLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                PropertyModified(Of Guid)("RaisedByContactID", OrigValue, True)


            End If
        End Set
    End Property

    Public ReadOnly Property RaisedByContactID_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("RaisedByContactID", result) Then
                result = XperiosLanguage.GetLanguageString("RaisedByContactID", "Raised By Contact ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified both branches return True, so only a Hide from user code removes this
    ''' field.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedByContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property

    Public ReadOnly Property RaisedByContactID_ToolTip As String
        Get
            Dim result As String
            result = Me.UserDefinedToolTip("RaisedByContactID")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("RaisedByContactID_ToolTip", "Enter Raised By Contact ID")
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Formats RaisedDate as dd-MMM-yy in CurrentUICulture unless UserGetFormattedValue supplies
    ''' the text. There is no empty case: the date is non-nullable, so with no source the getter's
    ''' Date.MinValue is formatted.
    ''' </summary>
    Public ReadOnly Property RaisedDate_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue("RaisedDate", result) Then
            Else
                result = System.String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.RaisedDate)
            End If
            Return result

        End Get

    End Property

    ''' <summary>
    ''' Non-nullable date column. The Return Nothing below converts to Date.MinValue, and
    ''' RaisedDate_Visible treats that value as having no date.
    ''' </summary>
    <VSEditor("tblTaskItem", "RaisedDate")>
    Public Property RaisedDate As Date

        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")

            ElseIf Me.ItemModel IsNot Nothing Then
                ' Returned directly without a HasValue test, because the model field is a plain
                ' Date.
                Return Me.ItemModel.RaisedDate

            ElseIf Me.LKTaskItemViewModel IsNot Nothing Then
                Return Me.LKTaskItemViewModel.GetValue(Of Date)("RaisedDate")

            End If
            Return Nothing

        End Get
        Set(ByVal value As Date)
            If Me.ItemModel IsNot Nothing Then
                Dim OrigValue As Date = Me.ItemModel.RaisedDate
                ' RaisedDate_Visible is notified because in View mode it compares this value with
                ' Date.MinValue.
                If Me.ChangePropertyValue(Me.ItemModel.RaisedDate, value, "RaisedDate") Then
                    Me.RaisePropertyChanged("RaisedDate")
                    Me.RaisePropertyChanged("RaisedDate_Formatted")
                    Me.RaisePropertyChanged("RaisedDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                PropertyModified(Of Date)("RaisedDate", OrigValue, True)


            End If
        End Set
    End Property

    Public ReadOnly Property RaisedDate_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("RaisedDate", result) Then
                result = XperiosLanguage.GetLanguageString("RaisedDate", "Raised Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property RaisedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RaisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Date.MinValue is the only empty state a non-nullable Date can hold, and
                        ' it is also what the getter yields with no source, so View mode hides the
                        ' field then.
                        If Me.RaisedDate = Date.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False


        End Get
    End Property

    Public ReadOnly Property RaisedDate_ToolTip As String
        Get
            Dim result As String
            result = Me.UserDefinedToolTip("RaisedDate")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("RaisedDate_ToolTip", "Enter Raised Date")
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Nullable contact column handled like AssignedToContactID, including the
    ''' _RelatesToContactIDLK notification and the checkbox that can only clear.
    ''' </summary>
    <VSEditor("tblTaskItem", "RelatesToContactID")>
    Public Property RelatesToContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.RelatesToContactID.HasValue Then
                    Return Me.ItemModel.RelatesToContactID
                Else
                    Return Nothing
                End If

            ElseIf Me.LKTaskItemViewModel IsNot Nothing Then
                ' Lookup-backed rows read this value by column name, and their setter calls are
                ' ignored because there is no ItemModel.
                Return Me.LKTaskItemViewModel.GetValue(Of Guid?)("RelatesToContactID")

            End If
            Return Nothing

        End Get
        Set(ByVal value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim OrigValue As Guid? = Me.ItemModel.RelatesToContactID
                If Me.ChangePropertyValue(Me.ItemModel.RelatesToContactID, value, "RelatesToContactID") Then
                    Me.RaisePropertyChanged("RelatesToContactID")
                    Me.RaisePropertyChanged("RelatesToContactID_Visible")
                    Me.RaisePropertyChanged("RelatesToContactID_RelatesToContactIDLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                PropertyModified(Of Guid?)("RelatesToContactID", OrigValue, True)


            End If
        End Set
    End Property

    Public ReadOnly Property RelatesToContactID_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("RelatesToContactID", result) Then
                result = XperiosLanguage.GetLanguageString("RelatesToContactID", "Relates To Contact ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checked while RelatesToContactID is not Nothing. Unchecking clears the ID through the
    ''' setter; checking changes nothing.
    ''' </summary>
    Public Property RelatesToContactID_IsChecked As Boolean
        Get
            Return Me.RelatesToContactID IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            Dim OrigValue As Guid? = Me.RelatesToContactID
            Dim bOrig As Boolean = OrigValue IsNot Nothing
            If value = True Then
            Else
                Me.RelatesToContactID = Nothing
            End If
            Me.RaisePropertyChanged("RelatesToContactID_IsChecked")
            Me.RaisePropertyChanged("RelatesToContactID_Visible")

            Me.PropertyModified(Of Boolean)("RelatesToContactID_IsChecked", bOrig, True)

        End Set
    End Property

    ''' <summary>
    ''' User code decides first; otherwise View mode hides the field while the ID is Nothing.
    ''' </summary>
    Public ReadOnly Property RelatesToContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RelatesToContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.RelatesToContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False


        End Get
    End Property

    Public ReadOnly Property RelatesToContactID_ToolTip As String
        Get
            Dim result As String
            result = Me.UserDefinedToolTip("RelatesToContactID")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("RelatesToContactID_ToolTip", "Enter Relates To Contact ID")
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Task text column, also declared with MaxLength 4000. Its label falls back to the text "Task"
    ''' rather than the column name.
    ''' </summary>
    <VSEditor("tblTaskItem", "TaskDsc", MaxLength:=4000)>
    Public Property TaskDsc As String

        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TaskDsc Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return ItemModel.TaskDsc
            ElseIf Me.LKTaskItemViewModel IsNot Nothing Then
                Return Me.LKTaskItemViewModel.GetValue(Of String)("TaskDsc")
            End If
            Return Nothing

        End Get
        Set(ByVal value As String)

            ' As with Notes, a Nothing assignment is ignored, while an empty string is written and
            ' marked as modified.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim OrigValue As String = ItemModel.TaskDsc
                    If Me.ChangePropertyValue(Me.ItemModel.TaskDsc, value, "TaskDsc") Then
                        Me.RaisePropertyChanged("TaskDsc")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True

                    PropertyModified(Of String)("TaskDsc", OrigValue, True)


                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TaskDsc_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TaskDsc", result) Then
                result = XperiosLanguage.GetLanguageString("TaskDsc", "Task")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TaskDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TaskDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' View mode hides the task text when it is Nothing or empty, because VB's
                        ' = treats both as "".
                        If Me.TaskDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False


        End Get
    End Property

    ''' <summary>
    ''' User tooltip first, then the localized TaskDsc_ToolTip key.
    ''' </summary>
    Public ReadOnly Property TaskDsc_ToolTip As String
        Get
            Dim result As String
            result = Me.UserDefinedToolTip("TaskDsc")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("TaskDsc_ToolTip", "Enter Task")
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Key of the task row. From ItemModel it is the TaskItem field, but from LKTaskItemViewModel
    ''' it is read under the name ID, not TaskItem.
    ''' </summary>
    <VSEditor("tblTaskItem", "TaskItem")>
    Public Property TaskItem As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.TaskItem

            ElseIf Me.LKTaskItemViewModel IsNot Nothing Then
                Return Me.LKTaskItemViewModel.GetValue(Of Guid)("ID")

            End If
            Return Nothing

        End Get
        Set(ByVal value As Guid)
            ' Written like any other column, with the same modified flags and PropertyModified
            ' call. Only TaskItem itself is notified, since no companion property here is derived
            ' from it.
            If Me.ItemModel IsNot Nothing Then
                Dim OrigValue As Guid = Me.ItemModel.TaskItem
                If Me.ChangePropertyValue(Me.ItemModel.TaskItem, value, "TaskItem") Then
                    Me.RaisePropertyChanged("TaskItem")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                PropertyModified(Of Guid)("TaskItem", OrigValue, True)


            End If
        End Set
    End Property

    ''' <summary>
    ''' Resolved like the other labels: a user label from UserGetLabelDsc, else the localized key
    ''' TaskItem with "Task Item" as the default.
    ''' </summary>
    Public ReadOnly Property TaskItem_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TaskItem", result) Then
                result = XperiosLanguage.GetLanguageString("TaskItem", "Task Item")
            End If
            Return result
        End Get
    End Property



#End Region

#End Region

End Class
