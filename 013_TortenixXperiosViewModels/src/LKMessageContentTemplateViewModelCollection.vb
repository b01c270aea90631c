' Keeps a lookup list of message content template view models and exposes a filtered, capped view
' of it for binding. Both load functions replace VMLK with a new collection built from a proxy
' reply, may re-select the current item, and then raise change notification for VMFilteredLK.
' VMFilteredLK returns all of VMLK when the filter text is shaped like a Guid string. Otherwise it
' delegates to GetFilteredLKList, which filters by description prefix and by an OverrideType value
' that Usage selects. The category and service-type-category setters re-filter and then make the
' first filtered item the CurrentLKModel.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports System.Runtime.CompilerServices.CallerMemberNameAttribute
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel
Imports Tortenix.Xperios.Models

Public Class LKMessageContentTemplateViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKMessageContentTemplateViewModel)
        Get
            ' A 36-character filter with "-" at index 8 has the layout of a hyphenated Guid
            ' string. In that case every item in VMLK is returned, with no prefix, archive or
            ' count limit applied.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return From x In VMLK
            Else
                Try
                    If VMLK Is Nothing Then
                        Return Nothing
                    Else
                        ' GetFilteredLKList is typed as the base view model sequence. Its items
                        ' are cast back so that Archive and the other template members can be
                        ' read.
                        Dim lstLK = CType(GetFilteredLKList(), IEnumerable(Of LKMessageContentTemplateViewModel))
                        If lstLK IsNot Nothing Then
                            If XperiosViewModel.IncludeArchive Then
                                ' Take caps the result at LookupTakeNo items. When archived
                                ' templates are included, the filtered order is kept as is.
                                Return lstLK.Take(XperiosViewModel.LookupTakeNo)
                            Else
                                Return lstLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                            End If
                        Else
                            ' Fallback when no filtered list is returned. It matches the
                            ' description prefix directly on VMLK without ignoring case
                            ' differences in order, and applies only the archive rule and the cap.
                            If XperiosViewModel.IncludeArchive Then
                                Return (From x In VMLK Where x.MessageContentTemplateDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                            Else
                                Return (From x In VMLK Where x.MessageContentTemplateDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception raised while filtering is swallowed, and the property returns
                    ' Nothing instead of the exception.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKMessageContentTemplateViewModel)
    Public Property VMLK As ObservableCollection(Of LKMessageContentTemplateViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKMessageContentTemplateViewModel))
            ' The handler is detached from the outgoing collection before the swap, so a replaced
            ' collection no longer calls ListChanged on this instance.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            ' Only "VMLK" is announced here. The load functions raise "VMFilteredLK" themselves
            ' once the new collection is filled.
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Finds the first loaded item whose ID matches and calls LookupChanged("") on it, so that
        ' its bound display can refresh.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Chooses which OverrideType and category subset GetFilteredLKList and
    ''' AvailableMessageContentCategoryEnums apply. Maintain is the default.
    ''' </summary>
    Public Enum UsageEnum As Integer
        Maintain
        SystemSettings
        ServiceType
    End Enum

    Public Property Usage As UsageEnum = UsageEnum.Maintain

    Public ReadOnly Property MessageContentCategoryEnums As IEnumerable(Of KeyValuePair(Of MessageContentTemplateModel.MessageContentCategoryEnum, String))
        Get
            Dim lstMessageContentCategory = CoreFunctions.GetEnumList(Of MessageContentTemplateModel.MessageContentCategoryEnum)()
            ' Sorts by the display text (Value), not by the enum's numeric order.
            Return lstMessageContentCategory.OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public ReadOnly Property AvailableMessageContentCategoryEnums As IEnumerable(Of KeyValuePair(Of MessageContentTemplateModel.MessageContentCategoryEnum, String))
        Get
            Select Case Usage
                ' For system settings, the choice is limited to the appointment-message and
                ' reminder-message categories. All other usages get the full sorted list.
                Case UsageEnum.SystemSettings
                    Dim lstMessageContentCategory = CoreFunctions.GetEnumList(Of MessageContentTemplateModel.MessageContentCategoryEnum)()
                    Return lstMessageContentCategory.Where(Function(x) x.Key = MessageContentTemplateModel.MessageContentCategoryEnum.SystemSettingAppointmentMessage OrElse x.Key = MessageContentTemplateModel.MessageContentCategoryEnum.SystemSettingReminderMessage).OrderBy(Function(x) x.Value)
                Case UsageEnum.ServiceType
                    Dim lstMessageContentCategory = CoreFunctions.GetEnumList(Of MessageContentTemplateModel.MessageContentCategoryEnum)()
                    Return lstMessageContentCategory.OrderBy(Function(x) x.Value)
                Case Else
                    Dim lstMessageContentCategory = CoreFunctions.GetEnumList(Of MessageContentTemplateModel.MessageContentCategoryEnum)()
                    Return lstMessageContentCategory.OrderBy(Function(x) x.Value)
            End Select
        End Get
    End Property

    Private m_SelectedMessageContentCategory As KeyValuePair(Of MessageContentTemplateModel.MessageContentCategoryEnum, String)
    Public Property SelectedMessageContentCategory As KeyValuePair(Of MessageContentTemplateModel.MessageContentCategoryEnum, String)
        Get
            Return m_SelectedMessageContentCategory
        End Get
        Set(value As KeyValuePair(Of MessageContentTemplateModel.MessageContentCategoryEnum, String))
            m_SelectedMessageContentCategory = value
            ' VMFilteredLK is announced before the selection itself, because the category narrows
            ' GetFilteredLKList whenever ShowAdditionalFilterOff is set.
            RaisePropertyChanged("VMFilteredLK")
            RaisePropertyChanged("SelectedMessageContentCategory")
            If VMFilteredLK IsNot Nothing Then
                ' After any category change, the first item of the new filtered view becomes
                ' current. If that view is empty, Nothing becomes current.
                Me.CurrentLKModel = VMFilteredLK.FirstOrDefault
            End If
        End Set
    End Property

    'ServiceTypeUsenge
    Private m_ServiceType As Guid
    Public Property ServiceType As Guid
        Get
            Return m_ServiceType
        End Get
        Set(value As Guid)
            ' Notification is raised only when ChangePropertyValue reports a real change. Unlike
            ' ServiceTypeCategory, setting this does not refresh the list.
            If ChangePropertyValue(m_ServiceType, value) Then
                RaisePropertyChanged("ServiceType")
            End If
        End Set
    End Property

    Private m_ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
    Public Property ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
        Get
            Return m_ServiceTypeCategory
        End Get
        Set(value As ServiceTypeModel.ServiceTypeCategoryEnum)
            If ChangePropertyValue(m_ServiceTypeCategory, value) Then
                RaisePropertyChanged("ServiceTypeCategory")
                ' The category drives FilterMessageContentCategory1, which the ServiceType usage
                ' filters on. The list is refreshed first and the selection is made afterwards, so
                ' the first item is taken from the refreshed view.
                RefreshLookupList()
                If VMFilteredLK IsNot Nothing Then
                    Me.CurrentLKModel = VMFilteredLK.FirstOrDefault
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The template category of the service type's own category: its tuition, events, groups,
    ''' auditions, hires, exam sessions, studies or consultations. Allowances and resource
    ''' purchases have none.
    ''' </summary>
    Public ReadOnly Property FilterMessageContentCategory1 As MessageContentTemplateModel.MessageContentCategoryEnum
        Get
            Select Case ServiceTypeCategory
                Case ServiceTypeModel.ServiceTypeCategoryEnum.CentreDirectTuition,
                     ServiceTypeModel.ServiceTypeCategoryEnum.SchoolDirectTuition,
                     ServiceTypeModel.ServiceTypeCategoryEnum.IndirectTuition,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Centre1to1Tuition,
                     ServiceTypeModel.ServiceTypeCategoryEnum.School1to1Tuition,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Home1to1Tuition
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.Tuition
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Events
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.Events
                Case ServiceTypeModel.ServiceTypeCategoryEnum.GroupMembership
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.GroupMembership
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Auditions
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.Auditions
                Case ServiceTypeModel.ServiceTypeCategoryEnum.PupilResourceHire,
                     ServiceTypeModel.ServiceTypeCategoryEnum.OrganisationResourceHire
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.Hires
                Case ServiceTypeModel.ServiceTypeCategoryEnum.ExamsSessions
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.ExamSessions
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Study
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.Study
                Case ServiceTypeModel.ServiceTypeCategoryEnum.ScheduledPurchases
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.Consultations
                ' Any category not listed above maps to None. The None guard in GetFilteredLKList
                ' then excludes this side, so only Generic templates can match.
                Case Else
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.None
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The category shared by every service type: Generic.
    ''' </summary>
    Public ReadOnly Property FilterMessageContentCategory2 As MessageContentTemplateModel.MessageContentCategoryEnum
        Get
            Return MessageContentTemplateModel.MessageContentCategoryEnum.Generic
        End Get
    End Property


    Public Overrides Sub ShowFilterChanged()
        ' Resets the category to the first available one, in display-text order. Going through the
        ' setter re-filters and re-selects. When the list is empty, the default KeyValuePair is
        ' used.
        SelectedMessageContentCategory = AvailableMessageContentCategoryEnums.FirstOrDefault
    End Sub

    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        Dim lstModel As IEnumerable(Of LKMessageContentTemplateViewModel) = Nothing
        ' First stage. With the additional filter off, the list is narrowed to the selected
        ' category and the description prefix and then sorted. Otherwise all of VMLK passes on to
        ' the usage stage.
        If ShowAdditionalFilterOff Then
            lstModel = (From x In VMLK Where x.MessageContentCategory = SelectedMessageContentCategory.Key AndAlso x.MessageContentTemplateDsc.ToLower.StartsWith(LKFilter.ToLower)).OrderBy(Function(x) x.MessageContentTemplateDsc)
        Else
            lstModel = VMLK
        End If

        ' Second stage. The prefix is matched without regard to case, by lowering both sides: for
        ' example, the filter "Re" matches "Reminder" because "reminder" starts with "re". Each
        ' usage also requires its own OverrideType value.
        Select Case Usage
            Case UsageEnum.SystemSettings
                ' System settings accept only templates with OverrideType 1.
                Return From x In lstModel Where x.MessageContentTemplateDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.OverrideType = 1 Order By x.MessageContentTemplateDsc

            Case UsageEnum.ServiceType
                ' A template matches if its category equals either mapped category that is not
                ' None: a tuition service type accepts Tuition or Generic templates, and a category
                ' with no template category of its own accepts only Generic ones.
                Return From x In lstModel Where x.MessageContentTemplateDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.OverrideType = 2 AndAlso ((x.MessageContentCategory = FilterMessageContentCategory1 AndAlso FilterMessageContentCategory1 <> MessageContentTemplateModel.MessageContentCategoryEnum.None) OrElse (x.MessageContentCategory = FilterMessageContentCategory2 AndAlso FilterMessageContentCategory2 <> MessageContentTemplateModel.MessageContentCategoryEnum.None)) Order By x.MessageContentTemplateDsc
            ' Maintain usage, for example with ServiceTypeCategory Events, goes here: only the
            ' ServiceType case reads the two filter categories.
            Case Else
                ' A master database lists templates of every OverrideType. Other databases list
                ' only those with OverrideType 0.
                If XperiosViewModel.CurrentCustomerModel.IsMasterDatabase Then
                    Return From x In lstModel Where x.MessageContentTemplateDsc.ToLower.StartsWith(LKFilter.ToLower) Order By x.MessageContentTemplateDsc
                Else
                    Return From x In lstModel Where x.MessageContentTemplateDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.OverrideType = 0 Order By x.MessageContentTemplateDsc
                End If
        End Select
    End Function

#Region "Master Database"
    Public Async Function LoadMasterLookupItemsAsync(Predicate As String) As Task(Of ServerReplyContext)
        ' Uses the proxy built with (True, False) for the master lookup. The tenant load below
        ' uses the default constructor and is otherwise identical.
        Dim sr = Await (New MessageContentTemplateProxy(True, False)).MessageContentTemplateLookupAsync(Predicate)
        If Not sr.Success Then
            ' A failed reply still installs a new empty collection, so items from an earlier load
            ' do not stay on display.
            VMLK = New ObservableCollection(Of LKMessageContentTemplateViewModel)
        Else
            VMLK = New ObservableCollection(Of LKMessageContentTemplateViewModel)
            For Each Model In sr.ModelList
                ' Each model is wrapped in a view model that points back to this collection
                ' through ParentCollection.
                VMLK.Add(New LKMessageContentTemplateViewModel With {.LKMessageContentTemplateModel = Model, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' Index -1 asks SetSelectedAsync to look for CurrentLKModel, compared by reference,
            ' among the newly filtered items.
            Await SetSelectedAsync(-1)
        End If
        ' Bound views re-read the filtered list only after this notification, since filling VMLK
        ' raises nothing for VMFilteredLK.
        RaisePropertyChanged("VMFilteredLK")
        Return sr
    End Function
#End Region

#Region "Tenant Database"
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim sr = Await (New MessageContentTemplateProxy()).MessageContentTemplateLookupAsync(Predicate)
        If Not sr.Success Then
            ' As with the master load, a failed reply empties the list instead of keeping the
            ' previous items.
            VMLK = New ObservableCollection(Of LKMessageContentTemplateViewModel)
        Else
            VMLK = New ObservableCollection(Of LKMessageContentTemplateViewModel)
            For Each Model In sr.ModelList
                VMLK.Add(New LKMessageContentTemplateViewModel With {.LKMessageContentTemplateModel = Model, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' Auto-selection runs only when at least one template was loaded.
            Await SetSelectedAsync(-1)
        End If
        RaisePropertyChanged("VMFilteredLK")
        Return sr
    End Function
#End Region

    Public Sub New()
        MyBase.New
        ' Both additional-filter flags start on, which decides which first-stage branch
        ' GetFilteredLKList takes.
        Me.ShowAdditionalFilterArea = True
        Me.ShowAdditionalFilterOn = True
    End Sub

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' -1 means keep the current model. It is matched by reference in the filtered view,
            ' and Nothing is passed when it is not there.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x Is Me.CurrentLKModel).FirstOrDefault)
        Else
            ' Any other index picks by position in the filtered view. An out-of-range index passes
            ' Nothing.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If

    End Function


End Class
