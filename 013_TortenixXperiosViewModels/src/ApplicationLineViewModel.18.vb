' Exposes, on each application line, read-only fields taken from related records (an activity
' rate, an audition time slot, two bursaries and a contact), each reached through a lookup
' property keyed by an ID on the line. Every field has a _Label property, resolved through
' UserGetLabelDsc and then XperiosLanguage. Most fields also have a _Visible property, resolved
' through UserCodeCheckVisibility, and the slot time also has formatted text. Time-slot and
' contact lookups are loaded in the background and the getter returns whatever is already cached,
' while bursary lookups are found synchronously in a list held by the parent collection or by the
' line. Setting a lookup copies its ID onto the line and marks the parent collection as modified,
' or the line itself when it is detached. The field and display-name getters return fixed samples
' in design mode, so the designer never triggers a lookup through them.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

    ''' <summary>
    ''' Returns False both in design mode and when no activity-rate lookup is resolved, so an
    ''' unresolved line reads the same as one that is not archived.
    ''' </summary>
    <VSEditorAttribute("tblActivityRate", NameOf(LKActivityRateViewModel.Archive))>
    Public ReadOnly Property ActivityRate_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ActivityRate_ActivityRateLK Is Nothing Then Return False
            Return Me.ActivityRate_ActivityRateLK.Archive
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            ' When UserGetLabelDsc returns True, its text in dsc is returned as it stands, even if
            ' it is empty. Otherwise XperiosLanguage supplies the text for the key. Every _Label
            ' property below resolves its text in these same two steps.
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ActivityRate_Archive), dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            ' NotVisible and any unlisted result hide the field, and Visible shows it. UseDefault
            ' leaves the Select and reaches the final Return True, so here the view mode does not
            ' change the outcome.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ActivityRate_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Cached lookup for the line's AuditionTimeSlot key. A Nothing key clears the cache at once. A
    ''' key that differs from the cached item's ID starts a background load, and the getter returns
    ''' the old item or Nothing straight away. Each read made while the cache is still stale starts
    ''' another task. The check after the await relies on the load having stored its result in
    ''' m_AuditionTimeSlot_AuditionTimeSlotLK.
    ''' </summary>
    Public Property AuditionTimeSlot_AuditionTimeSlotLK As LKAuditionTimeSlotViewModel
        Get
            If Me.AuditionTimeSlot Is Nothing Then
                m_AuditionTimeSlot_AuditionTimeSlotLK = Nothing
            ElseIf m_AuditionTimeSlot_AuditionTimeSlotLK Is Nothing OrElse m_AuditionTimeSlot_AuditionTimeSlotLK.ID <> Me.AuditionTimeSlot Then
                ' The slot is looked up in the background and not awaited, so this call
                ' returns whatever is already cached; the bindings are told once the slot is held.
                Task.Run(Async Function()
                             Await EnsureAuditionTimeSlot_AuditionTimeSlotLKLoadedAsync()
                             ' Read once the lookup is held: after a failed lookup the read would start it again.
                             If m_AuditionTimeSlot_AuditionTimeSlotLK IsNot Nothing AndAlso m_AuditionTimeSlot_AuditionTimeSlotLK.ID = Me.AuditionTimeSlot Then
                                 ' Reading the display name goes back through this getter. With
                                 ' the cache now matching the key, that read starts no further
                                 ' task.
                                 Dim test As String = Me.AuditionTimeSlot_DisplayName
                             End If
                         End Function)
            End If
            Return m_AuditionTimeSlot_AuditionTimeSlotLK
        End Get
        Set(value As LKAuditionTimeSlotViewModel)
            ' The cache is replaced first, even with Nothing. Assigning Nothing leaves
            ' AuditionTimeSlot as it was, so the next read with a non-null key starts a new
            ' background load.
            m_AuditionTimeSlot_AuditionTimeSlotLK = value
            ' The Is Nothing test is needed because comparing a Nothing key with <> gives Nothing
            ' rather than True. Example: key Nothing, slot assigned, so the key takes the slot's
            ' ID and the change is flagged. Assigning the same slot again changes nothing and
            ' leaves Modified untouched.
            If m_AuditionTimeSlot_AuditionTimeSlotLK IsNot Nothing AndAlso (Me.AuditionTimeSlot <> m_AuditionTimeSlot_AuditionTimeSlotLK.ID OrElse Me.AuditionTimeSlot Is Nothing) Then
                Me.AuditionTimeSlot = m_AuditionTimeSlot_AuditionTimeSlotLK.ID
                ' An attached line records the change on its parent collection rather than on
                ' itself.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AuditionTimeSlot_DisplayName As String
        Get
            ' The design-mode placeholder is returned before the lookup is touched, so no
            ' background load starts in the designer.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Returns Nothing until the background lookup has filled the cache, and also whenever
            ' AuditionTimeSlot is Nothing.
            If Me.AuditionTimeSlot_AuditionTimeSlotLK Is Nothing Then Return Nothing
            Return Me.AuditionTimeSlot_AuditionTimeSlotLK.DisplayName
        End Get
    End Property

    <VSEditorAttribute("tblAuditionTimeSlot", NameOf(LKAuditionTimeSlotViewModel.Audition))>
    Public ReadOnly Property AuditionTimeSlot_Audition As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Return Nothing in a Guid property yields the structure's default value, not a null
            ' reference.
            If Me.AuditionTimeSlot_AuditionTimeSlotLK Is Nothing Then Return Nothing
            Return Me.AuditionTimeSlot_AuditionTimeSlotLK.Audition
        End Get
    End Property

    Public ReadOnly Property AuditionTimeSlot_Audition_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.AuditionTimeSlot_Audition), dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AuditionTimeSlot_Audition_Visible As Boolean
        Get
            ' As with Archive, UseDefault ends at Return True whatever the view mode.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.AuditionTimeSlot_Audition))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    <VSEditorAttribute("tblAuditionTimeSlot", NameOf(LKAuditionTimeSlotViewModel.SlotTime))>
    Public ReadOnly Property AuditionTimeSlot_SlotTime As Date
        Get
            ' The sample text is converted to a Date implicitly by Visual Basic.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' With no slot this returns the default Date value, which
            ' AuditionTimeSlot_SlotTime_Visible treats as empty.
            If Me.AuditionTimeSlot_AuditionTimeSlotLK Is Nothing Then Return Nothing
            Return Me.AuditionTimeSlot_AuditionTimeSlotLK.SlotTime
        End Get
    End Property

    Public ReadOnly Property AuditionTimeSlot_SlotTime_Formatted As String
        Get
            Dim formatstr As String = ""
            ' UserGetFormattedValue may supply the whole text. Otherwise the date is written as a
            ' two-digit day, a culture-abbreviated month and a two-digit year, using the UI
            ' culture so that month names follow the display language. With no slot, the default
            ' Date is formatted rather than a blank.
            If Not Me.UserGetFormattedValue(NameOf(Me.AuditionTimeSlot_SlotTime), formatstr) Then
                formatstr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AuditionTimeSlot_SlotTime)
            End If
            Return formatstr
        End Get
    End Property
    Public ReadOnly Property AuditionTimeSlot_SlotTime_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.AuditionTimeSlot_SlotTime), dsc) Then
                dsc = XperiosLanguage.GetLanguageString("SlotTime", "Slot Time")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AuditionTimeSlot_SlotTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.AuditionTimeSlot_SlotTime))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' In Edit mode a slot time equal to the default Date hides the field, and that
                    ' is the value it reads when no slot is resolved. Outside Edit mode the field
                    ' is shown under UseDefault.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.AuditionTimeSlot_SlotTime = Nothing Then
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
            Return True
        End Get
    End Property

    <VSEditorAttribute("tblAuditionTimeSlot", NameOf(LKAuditionTimeSlotViewModel.AvailableSpaces))>
    Public ReadOnly Property AuditionTimeSlot_AvailableSpaces As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' With no slot this reads 0, the same as a slot that has no available spaces.
            If Me.AuditionTimeSlot_AuditionTimeSlotLK Is Nothing Then Return Nothing
            Return Me.AuditionTimeSlot_AuditionTimeSlotLK.AvailableSpaces
        End Get
    End Property

    Public ReadOnly Property AuditionTimeSlot_AvailableSpaces_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.AuditionTimeSlot_AvailableSpaces), dsc) Then
                dsc = XperiosLanguage.GetLanguageString("AvailableSpaces", "Available Spaces")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AuditionTimeSlot_AvailableSpaces_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.AuditionTimeSlot_AvailableSpaces))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Unlike SlotTime and Duration, a count of 0 does not hide this field under
                    ' UseDefault.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    <VSEditorAttribute("tblAuditionTimeSlot", NameOf(LKAuditionTimeSlotViewModel.AllocatedSpaces))>
    Public ReadOnly Property AuditionTimeSlot_AllocatedSpaces As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Reads 0 with no slot, as AvailableSpaces does. The visibility below does not depend
            ' on the count.
            If Me.AuditionTimeSlot_AuditionTimeSlotLK Is Nothing Then Return Nothing
            Return Me.AuditionTimeSlot_AuditionTimeSlotLK.AllocatedSpaces
        End Get
    End Property

    Public ReadOnly Property AuditionTimeSlot_AllocatedSpaces_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.AuditionTimeSlot_AllocatedSpaces), dsc) Then
                dsc = XperiosLanguage.GetLanguageString("AllocatedSpaces", "Allocated Spaces")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AuditionTimeSlot_AllocatedSpaces_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.AuditionTimeSlot_AllocatedSpaces))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    <VSEditorAttribute("tblAuditionTimeSlot", NameOf(LKAuditionTimeSlotViewModel.Duration))>
    Public ReadOnly Property AuditionTimeSlot_Duration As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Reads 0 when no slot is resolved, and AuditionTimeSlot_Duration_Visible relies on
            ' that.
            If Me.AuditionTimeSlot_AuditionTimeSlotLK Is Nothing Then Return Nothing
            Return Me.AuditionTimeSlot_AuditionTimeSlotLK.Duration
        End Get
    End Property

    Public ReadOnly Property AuditionTimeSlot_Duration_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.AuditionTimeSlot_Duration), dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property AuditionTimeSlot_Duration_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.AuditionTimeSlot_Duration))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Example: in Edit mode a Duration of 0, whether it comes from the slot or
                    ' from having no slot, returns False, while 30 returns True. In any other view
                    ' mode the field is shown.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.AuditionTimeSlot_Duration = Nothing Then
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
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Resolves Bursary1 synchronously, with checks in this order. A Nothing key returns Nothing
    ''' without clearing the cache. A parent collection owned by exactly a BursaryViewModel returns
    ''' that owner's own lookup, whatever the key. GetType Is matches only the exact type, so
    ''' subclasses fall through. A missing lookup list, on the collection or on a detached line,
    ''' returns Nothing. Otherwise a stale cache is refreshed by a search of the list.
    ''' </summary>
    Public Property Bursary1_BursaryLK As LKBursaryViewModel
        Get
            If Me.Bursary1 Is Nothing Then
                Return Nothing
            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(BursaryViewModel) Then
                'If BursaryViewModel is attached to Bursary1 then return the BursaryLK
                Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, BursaryViewModel).LKBursaryViewModel
            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.BursaryLK Is Nothing Then
                Return Nothing
            ElseIf Me.ParentCollection Is Nothing AndAlso Me.BursaryLK Is Nothing Then
                'Cant perform lookups if no ParentCollection or no BursaryLK lookup list available
                Return Nothing
            ElseIf m_Bursary1_BursaryLK Is Nothing OrElse m_Bursary1_BursaryLK.ID <> Me.Bursary1 Then
                ' The cache is cleared before the search. If no item matches, the getter returns
                ' Nothing and every later read repeats the search.
                m_Bursary1_BursaryLK = Nothing
                'If current m_ is nothing OR <> current liteid then try and look up new value (or a new value)
                If Me.ParentCollection IsNot Nothing Then
                    ' A line inside a collection searches the collection's shared list, and a
                    ' detached line searches its own BursaryLK. The first item with a matching ID
                    ' wins, so duplicate IDs resolve to the earliest one.
                    For Each item As LKBursaryViewModel In Me.ParentCollection.BursaryLK
                        If item.ID = Me.Bursary1 Then
                            m_Bursary1_BursaryLK = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item As LKBursaryViewModel In Me.BursaryLK
                        If item.ID = Me.Bursary1 Then
                            m_Bursary1_BursaryLK = item
                            Exit For
                        End If
                    Next
                End If
            End If
            Return Me.m_Bursary1_BursaryLK
        End Get
        Set(value As LKBursaryViewModel)
            ' Assigning Nothing only empties the cache. The next read searches the list again
            ' rather than starting a background load.
            m_Bursary1_BursaryLK = value
            ' When a BursaryViewModel owns the collection, the getter ignores this cache. An
            ' assigned item still changes Bursary1 here, but reads keep returning the owner's
            ' lookup.
            If m_Bursary1_BursaryLK IsNot Nothing AndAlso (Me.Bursary1 <> m_Bursary1_BursaryLK.ID OrElse Me.Bursary1 Is Nothing) Then
                Me.Bursary1 = m_Bursary1_BursaryLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Bursary1_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Each read resolves through Bursary1_BursaryLK and may run a full list search.
            If Me.Bursary1_BursaryLK Is Nothing Then Return Nothing
            Return Me.Bursary1_BursaryLK.DisplayName
        End Get
    End Property

    <VSEditorAttribute("tblBursary", NameOf(LKBursaryViewModel.BursaryDsc), MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BursaryDsc Value)"
            If Me.Bursary1_BursaryLK Is Nothing Then Return Nothing
            Return Me.Bursary1_BursaryLK.BursaryDsc
        End Get
    End Property

    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Bursary1_BursaryDsc), dsc) Then
                dsc = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.Bursary1_BursaryDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Visual Basic, comparing Nothing with "" gives True, so an unresolved
                        ' bursary is hidden in Edit mode just like one whose description is empty.
                        If Me.Bursary1_BursaryDsc = "" Then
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
            Return True
        End Get
    End Property

    <VSEditorAttribute("tblBursary", NameOf(LKBursaryViewModel.Archive))>
    Public ReadOnly Property Bursary1_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' False when the bursary is unresolved or the key is Nothing.
            If Me.Bursary1_BursaryLK Is Nothing Then Return False
            Return Me.Bursary1_BursaryLK.Archive
        End Get
    End Property

    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Bursary1_Archive), dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            ' UseDefault shows the field whatever the view mode.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.Bursary1_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same resolution order as Bursary1_BursaryLK, keyed by Bursary2. It has its own cache field,
    ''' so changing Bursary2 leaves Bursary1's cached item untouched.
    ''' </summary>
    Public Property Bursary2_BursaryLK As LKBursaryViewModel
        Get
            If Me.Bursary2 Is Nothing Then
                Return Nothing
            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(BursaryViewModel) Then
                'If BursaryViewModel is attached to Bursary2 then return the BursaryLK
                Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, BursaryViewModel).LKBursaryViewModel
            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.BursaryLK Is Nothing Then
                Return Nothing
            ElseIf Me.ParentCollection Is Nothing AndAlso Me.BursaryLK Is Nothing Then
                'Cant perform lookups if no ParentCollection or no BursaryLK lookup list available
                Return Nothing
            ElseIf m_Bursary2_BursaryLK Is Nothing OrElse m_Bursary2_BursaryLK.ID <> Me.Bursary2 Then
                ' Clearing before the search means an ID missing from the list leaves Nothing
                ' here, so the search runs again on the next read.
                m_Bursary2_BursaryLK = Nothing
                'If current m_ is nothing OR <> current liteid then try and look up new value (or a new value)
                If Me.ParentCollection IsNot Nothing Then
                    ' The first match wins, as in the Bursary1 search.
                    For Each item As LKBursaryViewModel In Me.ParentCollection.BursaryLK
                        If item.ID = Me.Bursary2 Then
                            m_Bursary2_BursaryLK = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item As LKBursaryViewModel In Me.BursaryLK
                        If item.ID = Me.Bursary2 Then
                            m_Bursary2_BursaryLK = item
                            Exit For
                        End If
                    Next
                End If
            End If
            Return Me.m_Bursary2_BursaryLK
        End Get
        Set(value As LKBursaryViewModel)
            ' Assigning Nothing empties only the cache and leaves Bursary2 unchanged.
            m_Bursary2_BursaryLK = value
            ' The Is Nothing branch lets the first bursary assigned onto an empty key set Bursary2
            ' and flag the change.
            If m_Bursary2_BursaryLK IsNot Nothing AndAlso (Me.Bursary2 <> m_Bursary2_BursaryLK.ID OrElse Me.Bursary2 Is Nothing) Then
                Me.Bursary2 = m_Bursary2_BursaryLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Bursary2_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Nothing when Bursary2 is Nothing, when no lookup list is available, or when no item
            ' matches.
            If Me.Bursary2_BursaryLK Is Nothing Then Return Nothing
            Return Me.Bursary2_BursaryLK.DisplayName
        End Get
    End Property

    <VSEditorAttribute("tblBursary", NameOf(LKBursaryViewModel.BursaryDsc), MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BursaryDsc Value)"
            If Me.Bursary2_BursaryLK Is Nothing Then Return Nothing
            Return Me.Bursary2_BursaryLK.BursaryDsc
        End Get
    End Property

    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Bursary2_BursaryDsc), dsc) Then
                dsc = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.Bursary2_BursaryDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Nothing compares equal to "", so an unresolved second bursary is hidden
                        ' in Edit mode too.
                        If Me.Bursary2_BursaryDsc = "" Then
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
            Return True
        End Get
    End Property

    <VSEditorAttribute("tblBursary", NameOf(LKBursaryViewModel.Archive))>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' False when the second bursary is unresolved.
            If Me.Bursary2_BursaryLK Is Nothing Then Return False
            Return Me.Bursary2_BursaryLK.Archive
        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.Bursary2_Archive), dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            ' UseDefault shows the field whatever the view mode.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.Bursary2_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Loaded in the background like the time slot. A Nothing Contact1ID clears the cache at once.
    ''' A changed ID keeps the previous contact in place until the load replaces it, so for a moment
    ''' the name can be that of the earlier contact.
    ''' </summary>
    Public Property Contact1ID_ContactLK As LKContactViewModel
        Get
            If Me.Contact1ID Is Nothing Then
                m_Contact1ID_ContactLK = Nothing
            ElseIf m_Contact1ID_ContactLK Is Nothing OrElse m_Contact1ID_ContactLK.ID <> Me.Contact1ID Then
                ' The contact is looked up in the background and not awaited, so this call
                ' returns whatever contact is already cached.
                Task.Run(Async Function()
                             Await EnsureContact1ID_ContactLKLoadedAsync()
                             ' Read once the lookup is held: after a failed lookup the read would start it again.
                             If m_Contact1ID_ContactLK IsNot Nothing AndAlso m_Contact1ID_ContactLK.ID = Me.Contact1ID Then
                                 ' With the cache now matching Contact1ID, this read goes back
                                 ' through the getter without starting another task.
                                 Dim test As String = Me.Contact1ID_DisplayName
                             End If
                         End Function)
            End If
            Return m_Contact1ID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Assigning Nothing empties only the cache, and the next read with a non-null
            ' Contact1ID starts a new background load.
            m_Contact1ID_ContactLK = value
            ' The Is Nothing branch lets the first contact assigned onto an empty line set
            ' Contact1ID. Reassigning the same contact changes nothing and leaves Modified
            ' untouched.
            If m_Contact1ID_ContactLK IsNot Nothing AndAlso (Me.Contact1ID <> m_Contact1ID_ContactLK.ID OrElse Me.Contact1ID Is Nothing) Then
                Me.Contact1ID = m_Contact1ID_ContactLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1ID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Nothing while the contact is still loading and when Contact1ID is Nothing.
            If Me.Contact1ID_ContactLK Is Nothing Then Return Nothing
            Return Me.Contact1ID_ContactLK.DisplayName
        End Get
    End Property

End Class
