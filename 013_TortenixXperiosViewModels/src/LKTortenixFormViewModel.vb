' Supplies a lookup list of form records together with one view model per row for data binding.
' LoadLookupItemsAsync fetches models through TortenixFormProxy and wraps each one in an
' LKTortenixFormViewModel whose ParentCollection points back at the collection. VMFilteredLK
' narrows that list by LKFilter, the archive flag and LookupTakeNo, and SetSelectedAsync picks its
' row from this filtered view, so the filter state at call time decides which row becomes current.
' Each row exposes model values with _Label, _Visible and _Formatted companions that ask the user
' customisation hooks first and fall back to language strings or fixed text.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports System.Threading.Tasks
Imports System.Collections.ObjectModel

Public Class LKTortenixFormViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Recomputed on every read from LKFilter and VMLK. Both must be set before reading, because
    ''' the GUID test runs ahead of the Try. A filter of any other length goes on to the base list
    ''' filter, then to the description prefix fallback.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKTortenixFormViewModel)
        Get
            ' If this is a GUID, return GUID list
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                ' A 36-character filter with a hyphen at index 8 is read as a GUID string. It is
                ' matched case-insensitively against the row ID, with no archive filter
                ' and no LookupTakeNo cap.
                Return VMLK.Where(Function(x) x.ID.ToString.ToLower = LKFilter.ToLower)
            End If

            Try
                ' Before the first load VMLK is Nothing, so bound views get Nothing rather than an
                ' empty sequence.
                If VMLK Is Nothing Then Return Nothing

                ' When the base filter returns a list, that list wins and the description prefix
                ' match below is never tried. Only a Nothing result falls through.
                Dim list = GetFilteredLKList()

                If list IsNot Nothing Then

                    If XperiosViewModel.IncludeArchive = True Then
                        ' Archived rows are kept and only the cap applies. With LookupTakeNo = 50
                        ' and 120 matching rows, the first 50 in list order are returned.
                        Return list.Take(XperiosViewModel.LookupTakeNo)
                    End If

                    ' The archive filter runs before Take, so the cap counts only non-archived
                    ' rows. With 30 archived rows among the first 80, up to 50 live rows are still
                    ' returned.
                    Return list.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                End If

                ' Otherwise, return defaults
                If XperiosViewModel.IncludeArchive = True Then
                    ' Case-insensitive prefix match on the description: a filter of "exa" keeps a
                    ' row described as "Exam Form" and drops "Group Exam". In design mode every
                    ' description is the placeholder text.
                    Return VMLK.Where(Function(x) x.TortenixFormDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)

                End If

                ' Only archived rows are removed here before the LookupTakeNo cap is applied.
                Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception
                ' Any exception raised inside the Try, including one from the base filter, reaches
                ' callers as Nothing rather than as an error.
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKTortenixFormViewModel)
    ''' <summary>
    ''' Replacing the collection moves the CollectionChanged subscription, so the old collection no
    ''' longer calls into this object. Only "VMLK" is raised, so callers that replace the list must
    ''' raise "VMFilteredLK" themselves, as LoadLookupItemsAsync does.
    ''' </summary>
    Public Property VMLK As ObservableCollection(Of LKTortenixFormViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKTortenixFormViewModel))
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged("VMLK")
        End Set
    End Property

    ''' <summary>
    ''' Receives CollectionChanged from the current VMLK. Its body is empty, so adding or removing
    ''' rows does not by itself notify VMFilteredLK.
    ''' </summary>
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' FirstOrDefault gives Nothing when no row has this ID, so the ID must already be in VMLK.
        ' The search runs over the whole list, not the filtered view.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    ''' <summary>
    ''' The predicate is passed unchanged to the proxy lookup. The proxy reply is returned so that
    ''' callers can inspect Success and any error details.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim proxy As New TortenixFormProxy
        Dim response = Await proxy.TortenixFormLookupAsync(Predicate)

        If response.Success = False Then
            ' A failed lookup still replaces the list with an empty collection, so rows from an
            ' earlier load are cleared rather than left in place.
            VMLK = New ObservableCollection(Of LKTortenixFormViewModel)
        Else
            ' The new collection is assigned before rows are added, so each Add goes through the
            ' CollectionChanged handler attached by the setter.
            VMLK = New ObservableCollection(Of LKTortenixFormViewModel)

            For Each l In response.ModelList
                ' The back-reference lets each row reach its owning collection, for example when
                ' its lookup changes.
                VMLK.Add(New LKTortenixFormViewModel() With {.LKTortenixFormModel = l, .ParentCollection = Me})
            Next
        End If

        ' Auto-selection needs at least one loaded row. Index -1 asks SetSelectedAsync for the row
        ' with an empty ID instead of a position.
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)

        ' Raised after any auto-selection so that bound lists re-read the filtered view once the
        ' new list and selection are in place.
        RaisePropertyChanged("VMFilteredLK")

        Return response
    End Function

    ''' <summary>
    ''' Index counts positions within VMFilteredLK, not within VMLK, so the same index can select
    ''' different rows when LKFilter or IncludeArchive changes.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' When no filtered row has an empty ID, FirstOrDefault passes Nothing to
            ' SetCurrentLKViewModelAsync.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ID = Guid.Empty).FirstOrDefault)
            Return
        End If
        Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    End Function

End Class

''' <summary>
''' One lookup row wrapping an LKTortenixFormModel. Every value getter returns a fixed placeholder
''' in design mode or while the model is Nothing.
''' </summary>
Public Class LKTortenixFormViewModel
    Inherits LKBaseViewModel
    Implements ILKTortenixFormViewModel

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The model is stored in LKBaseModel. Only "LKTortenixFormModel" is raised here, not the
    ''' derived value properties.
    ''' </summary>
    Public Property LKTortenixFormModel As LKTortenixFormModel Implements ILKTortenixFormViewModel.LKTortenixFormModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKTortenixFormModel)
            LKBaseModel = value
            RaisePropertyChanged("LKTortenixFormModel")
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base ID so that the collection can match rows by the model's key in filtering,
    ''' refreshing and selection.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKTortenixFormModel.ID
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the user customisation hook when it returns True through the ByRef lbl.
    ''' Otherwise it comes from the language table keyed by "TortenixForm", with the English text as
    ''' default. Every _Label property follows this pattern with its own key.
    ''' </summary>
    Public ReadOnly Property TortenixForm_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TortenixForm", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("TortenixForm", "Tortenix Form")
            End If

            Return lbl
        End Get
    End Property

    Public ReadOnly Property TortenixForm_Visible As Boolean
        Get
            ' Hide gives False, while Show and Notspecified both give True. Any other enum value
            ' gives False. The plain _Visible properties below use the same mapping unless noted.
            Select Case UserCodeCheckVisibility("TortenixForm")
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

#Region "TortenixFormDsc"
    Public ReadOnly Property TortenixFormDsc As String Implements ILKTortenixFormViewModel.TortenixFormDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormModel Is Nothing Then
                Return "(TortenixFormDsc Value)"
            End If

            Return LKTortenixFormModel.TortenixFormDsc
        End Get
    End Property

    Public ReadOnly Property TortenixFormDsc_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TortenixFormDsc", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If

            Return lbl
        End Get
    End Property

    Public ReadOnly Property TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When visibility is not specified, the field is hidden while the description
                    ' is the empty string. A row whose description is "" is therefore hidden
                    ' unless the customisation says Show.
                    If TortenixFormDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "TortenixFormType"
    Public ReadOnly Property TortenixFormType As Integer Implements ILKTortenixFormViewModel.TortenixFormType
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormModel Is Nothing Then
                ' Design mode and rows without a model report type 1, so the formatted text shows
                ' the first type name.
                Return 1
            End If

            Return LKTortenixFormModel.TortenixFormType
        End Get
    End Property

    Public ReadOnly Property TortenixFormType_Formatted As String
        Get
            Dim fmt As String = ""
            ' A user-supplied formatted value takes priority. Otherwise the stored type code maps
            ' to fixed text, for example 3 to "Exam Application". Codes outside 1 to 8, such as 0
            ' or 9, give "".
            If UserGetFormattedValue("TortenixFormType", fmt) = False Then
                Select Case TortenixFormType
                    Case 1
                        fmt = "Audition Application"
                    Case 2
                        fmt = "Event Application"
                    Case 3
                        fmt = "Exam Application"
                    Case 4
                        fmt = "Group Application"
                    Case 5
                        fmt = "Tuition Application"
                    Case 6
                        fmt = "Hire Application"
                    Case 7
                        fmt = "Record Card"
                    Case 8
                        fmt = "Note Of Interest"
                    Case Else
                        fmt = ""
                End Select
            End If

            Return fmt
        End Get
    End Property

    Public ReadOnly Property TortenixFormType_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("TortenixFormType", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If

            Return lbl
        End Get
    End Property

    Public ReadOnly Property TortenixFormType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Type 0 has no name in the formatted mapping, and here it hides the field
                    ' when visibility is not specified.
                    If TortenixFormType = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each form type has its own visibility key of the form "TortenixFormType_&lt;Name&gt;",
    ''' visible unless set to Hide.
    ''' </summary>
    Public ReadOnly Property TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormType_AuditionApplication")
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

    Public ReadOnly Property TortenixFormType_EventApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormType_EventApplication")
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

    Public ReadOnly Property TortenixFormType_ExamApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormType_ExamApplication")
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

    Public ReadOnly Property TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormType_GroupApplication")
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

    Public ReadOnly Property TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormType_TuitionApplication")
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

    Public ReadOnly Property TortenixFormType_HireApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormType_HireApplication")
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

    Public ReadOnly Property TortenixFormType_RecordCard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormType_RecordCard")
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

    Public ReadOnly Property TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormType_NoteOfInterest")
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

#End Region

#Region "AllowTeacherToView"
    ''' <summary>
    ''' Reads the model's flag directly. Design mode and rows without a model report False.
    ''' </summary>
    Public ReadOnly Property AllowTeacherToView As Boolean Implements ILKTortenixFormViewModel.AllowTeacherToView
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormModel Is Nothing Then
                Return False
            End If

            Return LKTortenixFormModel.AllowTeacherToView
        End Get
    End Property

    Public ReadOnly Property AllowTeacherToView_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("AllowTeacherToView", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
            End If

            Return lbl
        End Get
    End Property

    Public ReadOnly Property AllowTeacherToView_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowTeacherToView")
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
#End Region

    ''' <summary>
    ''' Overrides the base flag that VMFilteredLK uses to drop archived rows. A row without a model
    ''' counts as not archived, so it stays in non-archive results.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormModel Is Nothing Then
                Return False
            End If

            Return LKTortenixFormModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("Archive", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return lbl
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

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The base display name wins when it is non-empty. An empty result falls back to the
            ' description, so a row described as "Exam Form" with no base name displays "Exam
            ' Form".
            Dim dN = GetDisplayName()
            If dN = "" Then dN = TortenixFormDsc

            Return dN
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' Returns at once when a model is already present, even one for a different ID. The ID is
        ' only used when a load is actually needed.
        If LKTortenixFormModel IsNot Nothing Then Return New ServerReplyContext
        Dim proxy As New TortenixFormProxy
        Dim reply = Await proxy.TortenixFormLookupItemAsync(ID)
        ' On failure the model stays Nothing, so the value getters keep returning their
        ' placeholders, and the converted proxy error is returned.
        If reply.Success = False Then Return reply.ToServerReplyContext

        ' Setting the model raises "LKTortenixFormModel" only. Views bound to the derived value
        ' properties are not notified by this assignment.
        LKTortenixFormModel = reply.Model

        Return New ServerReplyContext
    End Function


End Class
