' Builds the lookup lists and the read-only pupil fields for a tuition-applicant view model. Each
' list property reads from ParentCollection when one is set and otherwise from its own backing
' field. Each matching Available property returns GetAvailableLK's result when there is one, and
' otherwise only the items whose ShowItem is true. Every pupil field is read through
' PupilID_PupilLK, whose getter starts a background load whenever the cached pupil does not match
' PupilID, so early reads can return Nothing or an older record. Every pupil field has a
' design-mode placeholder, and most also have label and visibility properties that ask user hooks
' first and fall back to defaults.
Imports System.ComponentModel.DataAnnotations

Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.ViewModels

Imports System.Data.SqlClient

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Code Start Lookup Collections"

#Region "Lookup List Declarations"

#End Region 'Lookup List Declarations

#End Region 'Code Start Lookup Collections

#Region "Code End Lookup Collections"
    ''' <summary>
    ''' Replaces LKViewModel with a new LKTuitionApplicantViewModel that holds a new, empty
    ''' LKTuitionApplicantModel, so any lookup view model set earlier is dropped.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim vMdl As New LKTuitionApplicantViewModel
        ' The model is attached before the view model is published to LKViewModel, so code that
        ' reads LKViewModel afterwards already finds its model in place.
        vMdl.LKTuitionApplicantModel = New LKTuitionApplicantModel
        LKViewModel = vMdl
    End Sub

#End Region 'Code End Lookup Collections

#Region "Code Start Lookup Collections"

#Region "Lookup List Properties"

#Region "ServiceTypeLK"
    ''' <summary>
    ''' Service-type lookup list; the getter and setter do not use the same storage whenever
    ''' ParentCollection is set.
    ''' </summary>
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            ' When this row belongs to a ParentCollection, the parent's list is returned, so all
            ' rows of that collection see one list. A value written through the setter lands in
            ' m_ServiceTypeLK and is only returned while ParentCollection is Nothing.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ServiceTypeLK
            Else
                Return m_ServiceTypeLK
            End If

        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            ' The notice is raised only when ChangePropertyValue reports True, and it names
            ' "ServiceType", not "ServiceTypeLK", so listeners on the bound value property re-read
            ' rather than listeners on the list itself.
            If ChangePropertyValue(Of List(Of LKServiceTypeViewModel))(m_ServiceTypeLK, value) Then
                RaisePropertyChanged("ServiceType")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Builds a fresh list on each read, so callers can change the result without touching the
    ''' source list.
    ''' </summary>
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get

            ' GetAvailableLK is chosen by element type. Any non-Nothing result wins, even an empty
            ' one: an empty sequence gives an empty list and never falls through to the ShowItem
            ' filter.
            Dim av As IEnumerable(Of LKServiceTypeViewModel) = GetAvailableLK(Of LKServiceTypeViewModel)()

            If av IsNot Nothing Then
                Return av.ToList
            Else
                If ServiceTypeLK IsNot Nothing Then
                    ' Reads ServiceTypeLK, not the field, so the parent's list is filtered when
                    ' one exists. For example, three items with ShowItem values True, False and
                    ' True give a two-item list.
                    Return ServiceTypeLK.Where(Function(x) x.ShowItem).ToList
                Else
                    ' Returns Nothing rather than an empty list when no lookup list is loaded, so
                    ' bindings must handle a null source.
                    Return Nothing
                End If
            End If

        End Get
    End Property
#End Region 'ServiceTypeLK


#Region "InterestSourceLK"
    ''' <summary>
    ''' Interest-source list follows the same parent-first read and field-only write as
    ''' ServiceTypeLK.
    ''' </summary>
    Public Property InterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.InterestSourceLK
            Else
                Return m_InterestSourceLK
            End If

        End Get
        Set(value As List(Of LKInterestSourceViewModel))
            If ChangePropertyValue(Of List(Of LKInterestSourceViewModel))(m_InterestSourceLK, value) Then
                ' The change notice names "InterestSource", without the LK suffix.
                RaisePropertyChanged("InterestSource")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Same order as AvailableServiceTypeLK: GetAvailableLK's result if it is not Nothing,
    ''' otherwise the visible items of InterestSourceLK, otherwise Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableInterestSourceLK As List(Of LKInterestSourceViewModel)
        Get

            Dim av As IEnumerable(Of LKInterestSourceViewModel) = GetAvailableLK(Of LKInterestSourceViewModel)()

            If av IsNot Nothing Then
                Return av.ToList
            Else
                If InterestSourceLK IsNot Nothing Then
                    Return InterestSourceLK.Where(Function(x) x.ShowItem).ToList
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
#End Region 'InterestSourceLK


#Region "ProspectusItemLK"
    ''' <summary>
    ''' Prospectus-item list; reads come from ParentCollection when one is set, and writes go only
    ''' to m_ProspectusItemLK.
    ''' </summary>
    Public Property ProspectusItemLK As List(Of LKProspectusItemViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ProspectusItemLK
            Else
                Return m_ProspectusItemLK
            End If

        End Get
        Set(value As List(Of LKProspectusItemViewModel))
            If ChangePropertyValue(Of List(Of LKProspectusItemViewModel))(m_ProspectusItemLK, value) Then
                RaisePropertyChanged("ProspectusItem")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Filtered prospectus items; GetAvailableLK takes precedence over the ShowItem filter.
    ''' </summary>
    Public ReadOnly Property AvailableProspectusItemLK As List(Of LKProspectusItemViewModel)
        Get

            Dim av As IEnumerable(Of LKProspectusItemViewModel) = GetAvailableLK(Of LKProspectusItemViewModel)()

            If av IsNot Nothing Then
                Return av.ToList
            Else
                If ProspectusItemLK IsNot Nothing Then
                    Return ProspectusItemLK.Where(Function(x) x.ShowItem).ToList
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
#End Region 'ProspectusItemLK


#Region "TortenixFormLK"
    ''' <summary>
    ''' Form lookup list with the same parent-first read pattern.
    ''' </summary>
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.TortenixFormLK
            Else
                Return m_TortenixFormLK
            End If

        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            If ChangePropertyValue(Of List(Of LKTortenixFormViewModel))(m_TortenixFormLK, value) Then
                ' Raised for "TortenixForm" only when ChangePropertyValue reports a change.
                RaisePropertyChanged("TortenixForm")
            End If

        End Set
    End Property

    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get

            Dim av As IEnumerable(Of LKTortenixFormViewModel) = GetAvailableLK(Of LKTortenixFormViewModel)()

            If av IsNot Nothing Then
                Return av.ToList
            Else
                If TortenixFormLK IsNot Nothing Then
                    Return TortenixFormLK.Where(Function(x) x.ShowItem).ToList
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
#End Region 'TortenixFormLK


#Region "TeacherLK"
    ''' <summary>
    ''' Teacher lookup list; while attached to a ParentCollection, every row returns the parent's
    ''' single list.
    ''' </summary>
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.TeacherLK
            Else
                Return m_TeacherLK
            End If

        End Get
        Set(value As List(Of LKTeacherViewModel))
            If ChangePropertyValue(Of List(Of LKTeacherViewModel))(m_TeacherLK, value) Then
                RaisePropertyChanged("Teacher")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Visible teachers: GetAvailableLK's result first, then TeacherLK filtered on ShowItem, then
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get

            Dim av As IEnumerable(Of LKTeacherViewModel) = GetAvailableLK(Of LKTeacherViewModel)()

            If av IsNot Nothing Then
                Return av.ToList
            Else
                If TeacherLK IsNot Nothing Then
                    Return TeacherLK.Where(Function(x) x.ShowItem).ToList
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
#End Region 'TeacherLK


#Region "LeaveReasonLK"
    ''' <summary>
    ''' Leave-reason lookup list with the same parent-first read pattern.
    ''' </summary>
    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.LeaveReasonLK
            Else
                Return m_LeaveReasonLK
            End If

        End Get
        Set(value As List(Of LKLeaveReasonViewModel))
            If ChangePropertyValue(Of List(Of LKLeaveReasonViewModel))(m_LeaveReasonLK, value) Then
                RaisePropertyChanged("LeaveReason")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Visible leave reasons, chosen in the same order as the other Available properties.
    ''' </summary>
    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get

            Dim av As IEnumerable(Of LKLeaveReasonViewModel) = GetAvailableLK(Of LKLeaveReasonViewModel)()

            If av IsNot Nothing Then
                Return av.ToList
            Else
                If LeaveReasonLK IsNot Nothing Then
                    Return LeaveReasonLK.Where(Function(x) x.ShowItem).ToList
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
#End Region 'LeaveReasonLK


#Region "ContactTagLK"
    ''' <summary>
    ''' Contact-tag list; unlike the lists above, its setter neither goes through
    ''' ChangePropertyValue nor raises a change notice.
    ''' </summary>
    Public Property ContactTagLK As List(Of LKContactTagViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ContactTagLK
            Else
                Return m_ContactTagLK
            End If

        End Get
        Set(value As List(Of LKContactTagViewModel))
            ' Plain assignment: bindings are not told that the list changed, and the value is
            ' hidden by the getter while ParentCollection is set.
            m_ContactTagLK = value
        End Set
    End Property

    ''' <summary>
    ''' Never calls GetAvailableLK; visibility is decided by the parent when there is one, and by
    ''' ShowItem otherwise.
    ''' </summary>
    Public ReadOnly Property AvailableContactTagLK As List(Of LKContactTagViewModel)
        Get

            ' With a parent, the parent's own AvailableContactTagLK is returned whole, so this
            ' row's m_ContactTagLK plays no part.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.AvailableContactTagLK
            ElseIf ContactTagLK IsNot Nothing Then
                Return ContactTagLK.Where(Function(x) x.ShowItem).ToList
            Else
                Return Nothing
            End If

        End Get
    End Property
#End Region 'ContactTagLK

#Region "PupilIDLK + Properties"
    ''' <summary>
    ''' Cached pupil record for PupilID. The getter never blocks: it may start a background load and
    ''' returns whatever is cached at that moment.
    ''' </summary>
    Public Property PupilID_PupilLK As LKPupilViewModel
        Get

            ' Compares with the default value of PupilID's type, so an unset PupilID never starts
            ' a load, and the cached record, if any, is still returned.
            If PupilID <> Nothing Then
                If m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> PupilID Then
                    ' Started on the thread pool and not awaited. The current read gets the old
                    ' cache, and callers see the loaded record only on a later read. Each read
                    ' made while the IDs still differ starts another call.
                    Task.Run(Function() EnsurePupilID_PupilLKLoaded())
                End If
            End If

            ' May be stale. If PupilID changes from pupil A to pupil B, this returns A's record
            ' until the load replaces the cache.
            Return m_PupilID_PupilLK
        End Get
        Set(value As LKPupilViewModel)
            ' The value is stored before any check, so assigning Nothing clears the cache but
            ' leaves PupilID unchanged.
            m_PupilID_PupilLK = value
            If m_PupilID_PupilLK IsNot Nothing Then
                ' Only a real ID change writes PupilID and flags a modification. Assigning the
                ' record already matching PupilID (for example, from the background load) marks
                ' nothing as modified.
                If PupilID <> m_PupilID_PupilLK.ID Then
                    PupilID = m_PupilID_PupilLK.ID
                    ' An attached row flags its collection as modified instead of itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Pupil display name. It is Nothing until the pupil record is loaded, and Nothing when PupilID
    ''' is unset.
    ''' </summary>
    Public ReadOnly Property PupilID_DisplayName As String
        Get
            ' Designers get fixed text and never touch PupilID_PupilLK, so no load is started at
            ' design time.
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If

            ' Read through the property rather than the field, so this read can itself start the
            ' background load.
            Dim vMdl As LKPupilViewModel = PupilID_PupilLK
            If vMdl Is Nothing Then
                Return Nothing
            End If

            Return vMdl.DisplayName
        End Get
    End Property

#Region "PupilNo Property"

    ''' <summary>
    ''' Pupil number. Because the type is Integer, returning Nothing yields 0.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If

            Dim vMdl As LKPupilViewModel = PupilID_PupilLK
            If vMdl Is Nothing Then
                ' Nothing converts to 0 here, so an unloaded pupil reads the same as a pupil
                ' numbered 0.
                Return Nothing
            End If

            Return vMdl.PupilNo
        End Get
    End Property

#Region "OLD Label/Visible"
    ''' <summary>
    ''' The label hook is asked with the prefixed name "PupilID_PupilNo". If it reports False, the
    ''' text comes from GetTextString keyed by the bare "PupilNo", with "Pupil No" as the default.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilNo_Label As String
        Get
            Dim lTxt As String = ""
            If UserGetLabelDsc("PupilID_PupilNo", lTxt) = False Then
                lTxt = EnsembleViewModel.GetTextString("PupilNo", "Pupil No")
            End If
            Return lTxt
        End Get
    End Property

    ''' <summary>
    ''' Whether the pupil number is shown, as decided by the user visibility hook.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
        Get

            ' Hide and Show are final. Only Auto looks at the view mode and the value, and any
            ' other result hides the field.
            Select Case Me.UserCodeCheckVisibility("PupilID_PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    ' Outside print mode, Auto always shows the field, even when it is empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        ' In print mode, 0 counts as empty. A pupil number of 0, or a pupil not
                        ' yet loaded, hides the field, while 42 shows it.
                        If PupilID_PupilNo = Nothing Then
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
#End Region 'OLD Label/Visible

#End Region 'PupilNo Property


#Region "LastName Property"

    ''' <summary>
    ''' The attribute gives tblContact, not tblPupil, as the source table. The value itself is still
    ''' read from the loaded pupil record.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            End If

            Dim vMdl As LKPupilViewModel = PupilID_PupilLK
            If vMdl Is Nothing Then
                Return Nothing
            End If

            Return vMdl.LastName
        End Get
    End Property

#Region "OLD Label/Visible"
    Public ReadOnly Property PupilID_LastName_Label As String
        Get
            Dim lTxt As String = ""
            ' Hook name "PupilID_LastName"; fallback key "LastName" with the English default "Last
            ' Name".
            If UserGetLabelDsc("PupilID_LastName", lTxt) = False Then
                lTxt = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return lTxt
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("PupilID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        ' VB treats Nothing and "" as equal in string comparison, so in print mode
                        ' both a missing and an empty last name hide the field.
                        If PupilID_LastName = Nothing Then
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
#End Region 'OLD Label/Visible

#End Region 'LastName Property


#Region "DietaryNeeds Property"
    ''' <summary>
    ''' Free-text dietary needs from the loaded pupil record, or Nothing before it loads.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(DietaryNeeds Value)"
            End If

            Dim vMdl As LKPupilViewModel = PupilID_PupilLK
            If vMdl Is Nothing Then
                Return Nothing
            End If

            Return vMdl.DietaryNeeds

        End Get
    End Property

#Region "OLD Label/Visible"
    Public ReadOnly Property PupilID_DietaryNeeds_Label As String
        Get
            Dim lTxt As String = ""
            ' Same label lookup: prefixed hook name first, then GetTextString with the key
            ' "DietaryNeeds".
            If UserGetLabelDsc("PupilID_DietaryNeeds", lTxt) = False Then
                lTxt = EnsembleViewModel.GetTextString("DietaryNeeds", "Dietary Needs")
            End If
            Return lTxt
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        ' Null or empty text hides the field in print mode; any other text shows
                        ' it.
                        If PupilID_DietaryNeeds = Nothing Then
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
#End Region 'OLD Label/Visible

#End Region 'DietaryNeeds Property


#Region "MedicalNotes Property"
    ''' <summary>
    ''' Medical notes from the loaded pupil record. Like every field here, reading it can start the
    ''' background pupil load.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(MedicalNotes Value)"
            End If

            Dim vMdl As LKPupilViewModel = PupilID_PupilLK
            If vMdl Is Nothing Then
                Return Nothing
            End If

            Return vMdl.MedicalNotes

        End Get
    End Property

#Region "OLD Label/Visible"
    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            Dim lTxt As String = ""
            If UserGetLabelDsc("PupilID_MedicalNotes", lTxt) = False Then
                lTxt = EnsembleViewModel.GetTextString("MedicalNotes", "Medical Notes")
            End If
            Return lTxt
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        ' Print-mode check, where Nothing and "" both count as empty.
                        If PupilID_MedicalNotes = Nothing Then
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
#End Region 'OLD Label/Visible

#End Region 'MedicalNotes Property

#Region "MedicalInformationXML Property"
    ''' <summary>
    ''' Raw XML text from the pupil record, or Nothing before the record is loaded.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(MedicalInformationXML Value)"
            End If

            Dim vMdl As LKPupilViewModel = PupilID_PupilLK
            If vMdl Is Nothing Then
                Return Nothing
            End If

            Return vMdl.MedicalInformationXML

        End Get
    End Property

    ''' <summary>
    ''' Display form of the medical XML: a user hook result if one is given, otherwise the output of
    ''' CoreFunctions.FormatXMLContent.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim lTxt As String = ""

            ' If the hook reports True, its text is returned as is and FormatXMLContent is not
            ' called.
            If UserGetFormattedValue("PupilID_MedicalInformationXML", lTxt) = False Then
                ' Passes the raw property value, which is Nothing while the pupil record is still
                ' loading.
                lTxt = CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)

            End If
            Return lTxt
        End Get
    End Property

#Region "OLD Label/Visible"
    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim lTxt As String = ""
            If UserGetLabelDsc("PupilID_MedicalInformationXML", lTxt) = False Then
                lTxt = EnsembleViewModel.GetTextString("MedicalInformationXML", "Medical Information XML")
            End If
            Return lTxt
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        ' Visibility tests the raw XML value, not the formatted text.
                        If PupilID_MedicalInformationXML = Nothing Then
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
#End Region 'OLD Label/Visible

#End Region 'MedicalInformationXML Property


#Region "UPID Property"
    ''' <summary>
    ''' Pupil UPID string from the loaded record, or Nothing before it loads.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(UPID Value)"
            End If

            Dim vMdl As LKPupilViewModel = PupilID_PupilLK
            If vMdl Is Nothing Then
                Return Nothing
            End If

            Return vMdl.UPID

        End Get
    End Property

#Region "OLD Label/Visible"
    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            Dim lTxt As String = ""
            If UserGetLabelDsc("PupilID_UPID", lTxt) = False Then
                ' Key and default text are both "UPID".
                lTxt = EnsembleViewModel.GetTextString("UPID", "UPID")
            End If
            Return lTxt
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("PupilID_UPID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        ' Print mode hides a null or empty UPID.
                        If PupilID_UPID = Nothing Then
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
#End Region 'OLD Label/Visible

#End Region 'UPID Property

#Region "FreeSchoolMeals Property"
    ''' <summary>
    ''' Boolean flag. Before the record loads, Nothing converts to False, so an unloaded pupil reads
    ''' the same as one whose flag is False.
    ''' </summary>
    <VSEditor("tblPupil", "FreeSchoolMeals")>
    Public ReadOnly Property PupilID_FreeSchoolMeals As Boolean
        Get

            If Bootstrapper.isDesignMode Then
                Return False
            End If

            Dim vMdl As LKPupilViewModel = PupilID_PupilLK
            If vMdl Is Nothing Then
                Return Nothing
            End If

            Return vMdl.FreeSchoolMeals

        End Get
    End Property

#Region "OLD Label/Visible"
    Public ReadOnly Property PupilID_FreeSchoolMeals_Label As String
        Get
            Dim lTxt As String = ""
            ' Hook "PupilID_FreeSchoolMeals" first, then GetTextString with the key
            ' "FreeSchoolMeals".
            If UserGetLabelDsc("PupilID_FreeSchoolMeals", lTxt) = False Then
                lTxt = EnsembleViewModel.GetTextString("FreeSchoolMeals", "Free School Meals")
            End If
            Return lTxt
        End Get
    End Property

    Public ReadOnly Property PupilID_FreeSchoolMeals_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("PupilID_FreeSchoolMeals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    ' Both branches return True, so under Auto this flag is always shown, in print
                    ' mode and out, whatever its value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region 'OLD Label/Visible

#End Region 'FreeSchoolMeals Property

#Region "SEN Property"
    ''' <summary>
    ''' SEN string from the loaded record, or Nothing before it loads.
    ''' </summary>
    <VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public ReadOnly Property PupilID_SEN As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(SEN Value)"
            End If

            Dim vMdl As LKPupilViewModel = PupilID_PupilLK
            If vMdl Is Nothing Then
                Return Nothing
            End If

            Return vMdl.SEN

        End Get
    End Property

#Region "OLD Label/Visible"
    Public ReadOnly Property PupilID_SEN_Label As String
        Get
            Dim lTxt As String = ""
            If UserGetLabelDsc("PupilID_SEN", lTxt) = False Then
                lTxt = EnsembleViewModel.GetTextString("SEN", "SEN")
            End If
            Return lTxt
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("PupilID_SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        ' Print mode hides a null or empty SEN value.
                        If PupilID_SEN = Nothing Then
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
#End Region 'OLD Label/Visible

#End Region 'SEN Property

#Region "LookedAfterChild Property"
    ''' <summary>
    ''' Boolean flag read from the pupil record; it is False both when the flag is false and when
    ''' the record has not loaded.
    ''' </summary>
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get

            If Bootstrapper.isDesignMode Then
                Return False
            End If

            Dim vMdl As LKPupilViewModel = PupilID_PupilLK
            If vMdl Is Nothing Then
                Return Nothing
            End If

            Return vMdl.LookedAfterChild

        End Get
    End Property

#Region "OLD Label/Visible"
    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim lTxt As String = ""
            If UserGetLabelDsc("PupilID_LookedAfterChild", lTxt) = False Then
                lTxt = EnsembleViewModel.GetTextString("LookedAfterChild", "Looked After Child")
            End If
            Return lTxt
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    ' As with FreeSchoolMeals, Auto shows the flag in every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region 'OLD Label/Visible


#End Region 'LookedAfterChild Property

#Region "Adult Property"
    ''' <summary>
    ''' Boolean Adult flag, False until the record loads.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get

            If Bootstrapper.isDesignMode Then
                Return False
            End If

            Dim vMdl As LKPupilViewModel = PupilID_PupilLK
            If vMdl Is Nothing Then
                Return Nothing
            End If

            Return vMdl.Adult

        End Get
    End Property

#Region "OLD Label/Visible"
    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim lTxt As String = ""
            If UserGetLabelDsc("PupilID_Adult", lTxt) = False Then
                lTxt = EnsembleViewModel.GetTextString("Adult", "Adult")
            End If
            Return lTxt
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("PupilID_Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    ' Auto returns True in both branches, so only the Hide result, or an
                    ' unrecognised hook result, hides this flag.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region 'OLD Label/Visible


#End Region 'Adult Property


#Region "DisabilityNote Property"
    ''' <summary>
    ''' Free-text disability note from the loaded pupil record.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(DisabilityNote Value)"
            End If

            Dim vMdl As LKPupilViewModel = PupilID_PupilLK
            If vMdl Is Nothing Then
                Return Nothing
            End If

            Return vMdl.DisabilityNote

        End Get
    End Property

#Region "OLD Label/Visible"
    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim lTxt As String = ""
            If UserGetLabelDsc("PupilID_DisabilityNote", lTxt) = False Then
                lTxt = EnsembleViewModel.GetTextString("DisabilityNote", "Disability Note")
            End If
            Return lTxt
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        ' Print mode hides a null or empty note.
                        If PupilID_DisabilityNote = Nothing Then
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
#End Region 'OLD Label/Visible

#End Region 'DisabilityNote Property

#Region "Disability1 Property"
    ''' <summary>
    ''' Nullable GUID. Here Return Nothing gives a null value, not a default GUID, so the unloaded
    ''' state can be told apart from a value.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Nullable(Of Guid)
        Get

            ' Design mode returns a fixed non-null GUID, so designers bound to this property get a
            ' value.
            If Bootstrapper.isDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            Dim vMdl As LKPupilViewModel = PupilID_PupilLK
            If vMdl Is Nothing Then
                Return Nothing
            End If

            Return vMdl.Disability1

        End Get
    End Property

#Region "OLD Label/Visible"
    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim lTxt As String = ""
            If UserGetLabelDsc("PupilID_Disability1", lTxt) = False Then
                lTxt = EnsembleViewModel.GetTextString("Disability1", "Disability 1")
            End If
            Return lTxt
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("PupilID_Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        ' Uses Is Nothing, not a comparison with Nothing: only a null value hides
                        ' the field in print mode, and any non-null GUID is shown.
                        If PupilID_Disability1 Is Nothing Then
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
#End Region 'OLD Label/Visible

#End Region 'Disability1 Property


#Region "Disability2 Property"
    ''' <summary>
    ''' Second disability reference, read from the pupil record in the same way as Disability1.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Nullable(Of Guid)
        Get

            If Bootstrapper.isDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            Dim vMdl As LKPupilViewModel = PupilID_PupilLK
            If vMdl Is Nothing Then
                ' Null when no pupil is cached, including the time between a PupilID change and
                ' the end of the background load.
                Return Nothing
            End If

            Return vMdl.Disability2

        End Get
    End Property

#End Region 'Disability2 Property


#End Region 'PupilIDLK + Properties

#End Region 'Lookup List Properties

#End Region 'Code Start Lookup Collections

End Class
