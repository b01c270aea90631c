' Provides activity group lookups: a collection loads activity group models through
' ActivityGroupProxy, wraps each in an item view model and exposes a filtered, capped subset for
' display. The item view model exposes one model's fields, each with a label and a visibility
' flag. Loading replaces VMLK wholesale, can restore the current selection, and then announces
' VMFilteredLK, which is recomputed from VMLK on every read. Each item keeps a link to its parent
' collection and reads its values from the model held in the base class. When in design mode or
' when no model is attached, an item returns placeholder values instead.
Imports System
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKActivityGroupViewModelCollection
    Inherits LKBaseViewModelCollection
#Region "constructor and destructor"

    Public Sub New()

    End Sub
#End Region

#Region "overrides"
    ''' <summary>
    ''' Finds the first item in VMLK with the given ID and calls LookupChanged on it. If no item
    ''' matches, nothing happens. If IDs repeat, only the first match is refreshed.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim vm = VMLK.Where(Function(l) l.ID = ID).FirstOrDefault
        If vm IsNot Nothing Then vm.LookupChanged("")
    End Sub
    ''' <summary>
    ''' Fetches lookup models that match Predicate and always installs a fresh VMLK, so a failed
    ''' call leaves an empty list rather than the previous items. The reply is returned unchanged,
    ''' so callers must check Success themselves.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim ModelCon = Await (New ActivityGroupProxy).ActivityGroupLookupAsync(Predicate)
        If Not ModelCon.Success Then
            Me.VMLK = New ObservableCollection(Of LKActivityGroupViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKActivityGroupViewModel)
            For Each item In ModelCon.ModelList
                ' ParentCollection links each item back to this collection, and the model is
                ' stored through the typed property so the item's base model is set.
                Me.VMLK.Add(New LKActivityGroupViewModel With {.LKActivityGroupModel = item, .ParentCollection = Me})
            Next
        End If
        ' Index -1 restores the item whose ID equals CurrentLKModel's ID, so a reload keeps the
        ' same record selected if it is still in the filtered list.
        If Me.AutoSelect = True AndAlso Me.VMLK.Count > 0 Then Await SetSelectedAsync(-1)

        'RaisePropertyChanged Event for VMFilteredLK
        RaisePropertyChanged("VMFilteredLK")
        Return ModelCon
    End Function
    ''' <summary>
    ''' Index -1 means reselect the current model by ID, and any other value is a position in
    ''' VMFilteredLK. For example, with three filtered items, index 5 passes Nothing, which clears
    ''' the selection instead of throwing.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' When CurrentLKModel is Nothing, the comparison yields a null Boolean, and the If
            ' turns it into False. No item matches, so Nothing is passed on.
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function
#End Region

#Region "properties"
    ''' <summary>
    ''' Each read builds a new deferred query over VMLK, so results reflect the list and filter at
    ''' the time of enumeration and are capped at LookupTakeNo items.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKActivityGroupViewModel)
        Get
            ' A filter of 36 characters with a hyphen at index 8 is treated as the text form of a
            ' Guid and matched exactly against ID. The comparison is against Guid.ToString output,
            ' so it only matches the lowercase hyphenated form. The archive rule and the cap are
            ' not applied on this path.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(l) l.ID.ToString = LKFilter)
            End If
            Try
                If VMLK Is Nothing Then Return Nothing

                ' GetFilteredLKList takes precedence whenever it returns a list. Only when it
                ' returns Nothing does the case-insensitive prefix match on ActivityGroupDsc below
                ' apply.
                Dim r As IEnumerable(Of LKActivityGroupViewModel) = GetFilteredLKList()

                If Not r Is Nothing Then
                    If XperiosViewModel.IncludeArchive = True Then
                        Return r.Take(XperiosViewModel.LookupTakeNo)

                    Else
                        ' Archived items are dropped unless IncludeArchive is set, and Take is
                        ' applied after this filter, so the cap counts only visible items.
                        Return r.Where(Function(l) Not l.Archive).Take(XperiosViewModel.LookupTakeNo)
                    End If
                Else
                    If XperiosViewModel.IncludeArchive = True Then
                        ' Example: the filter "mus" with a description "Music Theory" matches
                        ' because both sides are lowercased before StartsWith. An empty filter
                        ' matches every item.
                        Return VMLK _
                    .Where(Function(x) x.ActivityGroupDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK _
                    .Where(Function(x) Not x.Archive AndAlso x.ActivityGroupDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If

            Catch ex As Exception
                ' Any exception while building the query yields Nothing, so bindings must tolerate
                ' a null list.
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKActivityGroupViewModel)
    Public Property VMLK As ObservableCollection(Of LKActivityGroupViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKActivityGroupViewModel))
            ' The handler is moved from the old collection to the new one, so a replaced list no
            ' longer calls ListChanged on this instance.
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged("VMLK")
        End Set
    End Property

#End Region

#Region "collection modified"
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub
#End Region

End Class

Public Class LKActivityGroupViewModel
    Inherits LKBaseViewModel
    Implements ILKActivityGroupViewModel

#Region "constructor and destructor"

    Public Sub New()

    End Sub
#End Region

#Region "ILKActivityGroupViewModel"

    ''' <summary>
    ''' The model is kept in the base class's LKBaseModel, and this property only gives typed access
    ''' to it.
    ''' </summary>
    Public Property LKActivityGroupModel As LKActivityGroupModel Implements ILKActivityGroupViewModel.LKActivityGroupModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKActivityGroupModel)
            LKBaseModel = value
            RaisePropertyChanged("LKActivityGroupModel")
        End Set
    End Property
#End Region

#Region "ActivityGroupModel properties"

    ''' <summary>
    ''' In design mode, or before a model is attached, a fixed Guid is returned so bindings have a
    ''' value without touching the model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityGroupModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKActivityGroupModel.ID
        End Get
    End Property

    Public ReadOnly Property ActivityGroup_Label As String
        Get
            Dim result As String = ""
            ' A user-defined label wins. If UserGetLabelDsc reports none, the language string for
            ' the key is used, with the English text as its default. The other _Label properties
            ' follow the same rule.
            If UserGetLabelDsc("ActivityGroup", result) = False Then Return XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityGroup_Visible As Boolean
        Get
            ' Hide gives False and Show gives True. Notspecified gives True for this field, and
            ' any other value gives False. The other _Visible properties follow this pattern, but
            ' some check their field's value when Notspecified.
            Select Case UserCodeCheckVisibility("ActivityGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityGroupDsc As String Implements ILKActivityGroupViewModel.ActivityGroupDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityGroupModel Is Nothing Then Return "(ActivityGroupDsc Value)"
            Return LKActivityGroupModel.ActivityGroupDsc
        End Get
    End Property

    Public ReadOnly Property ActivityGroupDsc_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivityGroupDsc", result) = False Then Return XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, the description is shown only when it is not empty.
                    If ActivityGroupDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherActivityType As Guid Implements ILKActivityGroupViewModel.TeacherActivityType
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityGroupModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKActivityGroupModel.TeacherActivityType
        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("TeacherActivityType", result) = False Then Return XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            Return result
        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In design mode this returns a non-null value, so Faculty_Visible shows the field there. With
    ''' a model attached, it returns Nothing when the model has no faculty.
    ''' </summary>
    Public ReadOnly Property Faculty As Guid? Implements ILKActivityGroupViewModel.Faculty
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityGroupModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKActivityGroupModel IsNot Nothing Then If LKActivityGroupModel.Faculty.HasValue Then Return LKActivityGroupModel.Faculty
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Faculty_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Faculty", result) = False Then Return XperiosLanguage.GetLanguageString("Faculty", "Faculty")
            Return result
        End Get
    End Property

    Public ReadOnly Property Faculty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, the field is hidden when the model has no faculty.
                    If Faculty Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityGroupModel Is Nothing Then Return False
            Return LKActivityGroupModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Archive", result) = False Then Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return result
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TeacherActivityTypeDsc As String Implements ILKActivityGroupViewModel.TeacherActivityTypeDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityGroupModel Is Nothing Then Return "(TeacherActivityTypeDsc Value)"
            Return LKActivityGroupModel.TeacherActivityTypeDsc
        End Get
    End Property

    Public ReadOnly Property TeacherActivityTypeDsc_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("TeacherActivityTypeDsc", result) = False Then Return XperiosLanguage.GetLanguageString("TeacherActivityTypeDsc", "Teacher Activity Type")
            Return result
        End Get
    End Property

    Public ReadOnly Property TeacherActivityTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherActivityTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If TeacherActivityTypeDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherActivityCategory As Integer Implements ILKActivityGroupViewModel.TeacherActivityCategory
        Get
            ' The design-mode fallback of 1 makes LookupIconColour take its first branch and makes
            ' TeacherActivityCategory_Formatted show "Tuition Activity".
            If Bootstrapper.IsDesignMode OrElse LKActivityGroupModel Is Nothing Then Return 1
            Return LKActivityGroupModel.TeacherActivityCategory
        End Get
    End Property

    Public ReadOnly Property TeacherActivityCategory_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("TeacherActivityCategory", result) = False Then Return XperiosLanguage.GetLanguageString("TeacherActivityCategory", "Teacher Activity Category")
            Return result
        End Get
    End Property

    Public ReadOnly Property TeacherActivityCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherActivityCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, a category of 0 hides the field.
                    If TeacherActivityCategory = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "properties"

    ''' <summary>
    ''' The base GetDisplayName result is used if it is not empty. Otherwise the activity group
    ''' description is used, which in design mode is the placeholder text.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim result = GetDisplayName()
            If result = "" Then
                result = Me.ActivityGroupDsc
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property LookupIconColour As String
        Get
            ' Categories map to fixed codes returned as strings. Categories 3 and 6 share a code,
            ' and category 4 has no case, so it falls to the default along with any unknown value.
            Select Case Me.TeacherActivityCategory
                Case 1 'Tuition Activity
                    Return CStr(18)
                Case 5 'Purchased Activity
                    Return CStr(21)
                Case 2 'Group Member Activity
                    Return CStr(20)
                Case 7 'Event Activity
                    Return CStr(19)
                Case 3 'Audition Activity
                    Return CStr(17)
                Case 6 'Allowance Activity
                    Return CStr(17)
                Case Else
                    Return CStr(16)
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherActivityCategory_Formatted As String
        Get
            Dim s As String = ""
            ' Unknown categories, including 0, give an empty string rather than an error.
            Select Case Me.TeacherActivityCategory
                Case 1 'Tuition Activity
                    s = "Tuition Activity"
                Case 2 'Group Member Activity
                    s = "Group Member Activity"
                Case 3 'Audition Activity
                    s = "Audition Activity"
                Case 4 'Exam Activity
                    s = "Exam Activity"
                Case 5 'Purchased Activity
                    s = "Purchased Activity"
                Case 6 'Allowance Activity
                    s = "Allowance Activity"
                Case 7 'Event Activity
                    s = "Event Activity"
                Case Else
                    s = ""
            End Select
            Return s
        End Get
    End Property
#End Region

#Region "methods"
    ''' <summary>
    ''' Loads the model only when none is attached. An item that already has a model returns a new
    ''' default reply without calling the server.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If Not LKActivityGroupModel Is Nothing Then Return New ServerReplyContext
        Dim modelR = Await (New ActivityGroupProxy).ActivityGroupLookupItemAsync(ID)
        ' On failure the server's reply is passed back and LKActivityGroupModel stays unset, so a
        ' later call tries the fetch again.
        If Not modelR.Success Then Return modelR.ToServerReplyContext
        Me.LKActivityGroupModel = modelR.Model
        Return New ServerReplyContext
    End Function

#End Region

End Class
