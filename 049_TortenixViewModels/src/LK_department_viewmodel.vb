' Builds lookup lists for teacher FTE and teacher qualification records. Each collection class
' asks a data proxy for its model list and wraps each returned model in a row view model that
' points back to the collection. It exposes the rows both as the full list (vmLK) and through
' GetFilteredLKList (vmFilteredLK). Callers run LoadLookupItemsAsync first: it replaces the list,
' announces vmFilteredLK and picks a current item. The FTE row view model reads its values from
' its model and resolves labels, formatting and visibility per field through user-setting lookups,
' falling back to language-table defaults.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

''' <summary>
''' Holds the teacher FTE lookup rows and keeps CurrentLKModel pointing at one of them.
''' </summary>
Public Class LKTeacherFTEViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKTeacherFTEViewModel)

    ''' <summary>
    ''' Yields nothing until a list has been loaded. It returns the filtered list when
    ''' GetFilteredLKList gives one and the full list otherwise, and any exception while filtering
    ''' also yields Nothing, so binding code must allow for that.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKTeacherFTEViewModel)
        Get
            If vmLK Is Nothing Then
                Return Nothing
            End If

            Try
                Dim iTest = GetFilteredLKList()

                If iTest IsNot Nothing Then
                    Return iTest
                Else
                    Return vmLK
                End If

            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKTeacherFTEViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKTeacherFTEViewModel))
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' With -1, picks the first filtered row that is shown and not archived. Any other index picks
    ''' by position and gives Nothing when out of range, e.g. index 5 on three rows.
    ''' </summary>
    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    ''' <summary>
    ''' Precondition: ID must belong to a row in vmLK, because the matched row is used without a
    ''' check.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim vmTarget = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        vmTarget.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Both branches start from a new empty collection, so a failed lookup clears the old rows
    ''' rather than keeping them. The reply is returned whether or not it succeeded, leaving callers
    ''' to check Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim dpTeacherFTE As New TeacherFTEProxy
        Dim LK As ServerLKModelListReplyContext(Of LKTeacherFTEModel)

        LK = Await dpTeacherFTE.TeacherFTELookupAsync(Predicate, UseMaster)

        If LK.Success = False Then
            vmLK = New ObservableCollection(Of LKTeacherFTEViewModel)
        Else
            vmLK = New ObservableCollection(Of LKTeacherFTEViewModel)
            ' Rows are added to the collection already assigned to vmLK, so each Add raises
            ' CollectionChanged on the attached handler.
            For Each mLK As LKTeacherFTEModel In LK.ModelList
                Dim vmTarget As New LKTeacherFTEViewModel With {.LKTeacherFTEModel = mLK, .ParentCollection = Me}
                vmLK.Add(vmTarget)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' Selection runs only when rows exist, so after a failure or an empty result
        ' CurrentLKModel keeps its previous value.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return LK
    End Function

End Class

''' <summary>
''' One teacher FTE lookup row. Its values come from LKTeacherFTEModel, and in design mode or with
''' no model each value property returns a fixed value instead.
''' </summary>
Public Class LKTeacherFTEViewModel
    Inherits LKBaseViewModel
    Implements ILKTeacherFTEViewModel

    Public Overloads Property LKTeacherFTEModel As LKTeacherFTEModel Implements ILKTeacherFTEViewModel.LKTeacherFTEModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherFTEModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKTeacherFTEModel.ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the label UserGetLabelDsc supplies when it returns True, otherwise the language string
    ''' with "Teacher FTE" as default. The other _Label properties follow the same pattern.
    ''' </summary>
    Public ReadOnly Property TeacherFTE_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("TeacherFTE", sLabel) = False Then
                sLabel = Language.GetLanguageString("TeacherFTE", "Teacher FTE")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' CodeShow and CodeVisible both show the field. CodeHide and any unlisted value hide it.
    ''' </summary>
    Public ReadOnly Property TeacherFTE_Visible As Boolean
        Get
            Dim iVisible As Integer = UserCodeCheckVisibility("TeacherFTE")
            Select Case iVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeVisible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherID As Guid Implements ILKTeacherFTEViewModel.TeacherID
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherFTEModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKTeacherFTEModel.TeacherID
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("TeacherID", sLabel) = False Then
                sLabel = Language.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Dim iVisible As Integer = UserCodeCheckVisibility("TeacherID")
            Select Case iVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeVisible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FTEDate As Date Implements ILKTeacherFTEViewModel.FTEDate
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherFTEModel Is Nothing Then
                ' The string literal is converted to Date on return because the property type is
                ' Date.
                Return "01-Jan-2000"
            Else
                Return LKTeacherFTEModel.FTEDate
            End If
        End Get
    End Property

    Public ReadOnly Property FTEDate_Formatted As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("FTEDate", sValue) = False Then
                ' Fallback pattern is a two-digit day, the abbreviated month name from the current
                ' UI culture and a two-digit year.
                sValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FTEDate)
            End If
            Return sValue
        End Get
    End Property

    Public ReadOnly Property FTEDate_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("FTEDate", sLabel) = False Then
                sLabel = Language.GetLanguageString("FTEDate", "FTEDate")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property FTEDate_Visible As Boolean
        Get
            Dim iVisible As Integer = UserCodeCheckVisibility("FTEDate")
            Select Case iVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeVisible
                    ' Comparing a Date with Nothing tests for the default Date value, so under
                    ' CodeVisible an unset date hides the field while CodeShow still shows it.
                    If FTEDate = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FTE As Single Implements ILKTeacherFTEViewModel.FTE
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherFTEModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherFTEModel.FTE
            End If
        End Get
    End Property

    Public ReadOnly Property FTE_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("FTE", sLabel) = False Then
                sLabel = Language.GetLanguageString("FTE", "FTE")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property FTE_Visible As Boolean
        Get
            Dim iVisible As Integer = UserCodeCheckVisibility("FTE")
            Select Case iVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CodeVisible
                    ' For a Single, Nothing means 0, so under CodeVisible an FTE of 0 hides the
                    ' field, while 0.5 shows it.
                    If FTE = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim strAbbreviation = GetAbbrv()
            ' When GetAbbrv gives nothing, derives the abbreviation from DisplayName instead.
            If strAbbreviation = "" Then strAbbreviation = CoreFunctions.GetAbbreviation(DisplayName)
            Return strAbbreviation
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim strReturn As String
            strReturn = GetDisplayName()
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Always reads through the proxy with UseMaster set to False. On failure it returns the
    ''' proxy's reply converted and leaves LKTeacherFTEModel unchanged; on success it swaps in the
    ''' fetched model and returns a new reply context.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim dpTeacherFTE As New TeacherFTEProxy
        Dim LK As ServerLKModelReplyContext(Of LKTeacherFTEModel)

        LK = Await dpTeacherFTE.TeacherFTELookupItemAsync(ID, False)

        If LK.Success = False Then
            Return LK.ToServerReplyContext
        End If

        LKTeacherFTEModel = LK.Model
        Return New ServerReplyContext
    End Function


End Class

''' <summary>
''' Teacher qualification counterpart of the FTE collection, with the same loading, filtering and
''' selection flow over LKTeacherQualificationViewModel rows.
''' </summary>
Public Class LKTeacherQualificationViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKTeacherQualificationViewModel)

    ''' <summary>
    ''' Gives Nothing before loading and whenever filtering throws. Otherwise it gives the filtered
    ''' list, or the full list when no filter result is returned.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKTeacherQualificationViewModel)
        Get
            If vmLK Is Nothing Then
                Return Nothing
            End If

            Try
                Dim iTest = GetFilteredLKList()

                If iTest IsNot Nothing Then
                    Return iTest
                Else
                    Return vmLK
                End If

            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKTeacherQualificationViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKTeacherQualificationViewModel))
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' -1 selects the first shown, non-archived filtered row. Other indexes select by position,
    ''' with Nothing past the end.
    ''' </summary>
    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    ''' <summary>
    ''' ID must match a row in vmLK, since the first match is used without a check.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim vmTarget = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        vmTarget.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim dpTeacherQualification As New TeacherQualificationProxy
        Dim LK As ServerLKModelListReplyContext(Of LKTeacherQualificationModel)

        LK = Await dpTeacherQualification.TeacherQualificationLookupAsync(Predicate, UseMaster)

        ' A failed lookup still replaces the list with an empty one, so stale qualification rows
        ' are dropped.
        If LK.Success = False Then
            vmLK = New ObservableCollection(Of LKTeacherQualificationViewModel)
        Else
            vmLK = New ObservableCollection(Of LKTeacherQualificationViewModel)

            For Each mLK As LKTeacherQualificationModel In LK.ModelList
                ' ParentCollection links each row back to this collection.
                Dim vmTarget As New LKTeacherQualificationViewModel With {.LKTeacherQualificationModel = mLK, .ParentCollection = Me}
                vmLK.Add(vmTarget)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' Skipped for an empty list, which leaves the earlier selection in place. The reply is
        ' returned unchanged for the caller to inspect.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return LK
    End Function

End Class
