' Builds the user-right lookup list and the per-row view models that a lookup control binds to.
' LoadLookupItemsAsync fetches models through UserRightProxy, wraps each one in an
' LKUserRightViewModel linked back to this collection, and stores them in VMLK. VMFilteredLK
' derives the visible rows from VMLK using the filter, the archive setting and the take limit.
' SetSelectedAsync picks the current row from that filtered view. Each row view model reads its
' values from the wrapped model, falls back to placeholder values in design mode or when no model
' is set, and works out its labels and visibility from per-field settings.
Imports System.Collections.ObjectModel

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKUserRightViewModelCollection
    Inherits LKBaseViewModelCollection


    ''' <summary>
    ''' Backing store for VMLK; only the VMLK setter assigns it, so the event handler is moved along
    ''' with it.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKUserRightViewModel)
    ''' <summary>
    ''' Recomputed on each read; LoadLookupItemsAsync raises a change notification for it so that
    ''' bindings query it again after a reload.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKUserRightViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 has the textual layout of a Guid.
            ' That case returns every prefix match on UserGroupDsc, with no archive filter and no
            ' LookupTakeNo limit.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.UserGroupDsc.ToLower.StartsWith(LKFilter.ToLower))
            End If
            Try
                If VMLK Is Nothing Then
                    Return Nothing
                End If
                ' When GetFilteredLKList returns a list, that list replaces the local prefix match
                ' below, but the archive rule and the take limit still apply to it.
                Dim filtered As IEnumerable(Of LKUserRightViewModel) = GetFilteredLKList()
                If filtered IsNot Nothing Then
                    ' With IncludeArchive set, archived rows stay in the list; otherwise only rows
                    ' whose Archive is False are kept, and both paths stop at LookupTakeNo items.
                    If XperiosViewModel.IncludeArchive Then
                        Return filtered.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return filtered.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
                ' Fallback filter is a case-insensitive prefix test on UserGroupDsc; for example,
                ' the filter "adm" keeps "Admins" but not "Sysadmins".
                If XperiosViewModel.IncludeArchive Then
                    Return VMLK.Where(Function(x) x.UserGroupDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                Else
                    Return VMLK.Where(Function(x) x.UserGroupDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                ' Any exception while filtering yields Nothing instead of a partial list, so
                ' callers must handle a Nothing result.
                Return Nothing
            End Try
        End Get
    End Property


    Public Property VMLK As ObservableCollection(Of LKUserRightViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKUserRightViewModel))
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
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Looks up the first row whose ID matches; if no row matches, the call does nothing.
        Dim updItem As LKUserRightViewModel = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        If updItem IsNot Nothing Then
            ' Lets the matching row refresh its bound values through the base class's
            ' LookupChanged.
            updItem.LookupChanged("")
        End If
    End Sub

    ''' <summary>
    ''' Always replaces VMLK with a new collection, even when the server call fails, so a failed
    ''' load leaves an empty list instead of stale rows.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim qryResult As ServerLKModelListReplyContext(Of LKUserRightModel) = Await New UserRightProxy().UserRightLookupAsync(Predicate)
        If qryResult.Success = False Then
            VMLK = New ObservableCollection(Of LKUserRightViewModel)
        Else
            VMLK = New ObservableCollection(Of LKUserRightViewModel)
            ' Each row gets ParentCollection = Me so that it can reach this collection. The rows
            ' are added after VMLK is assigned, so each Add raises CollectionChanged into
            ' ListChanged.
            For Each lk As LKUserRightModel In qryResult.ModelList
                VMLK.Add(New LKUserRightViewModel With {.LKUserRightModel = lk, .ParentCollection = Me})
            Next
        End If
        ' Auto-selection runs only when rows exist; -1 asks SetSelectedAsync for the first
        ' visible, non-archived row.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If
        ' Raised after the rows and the selection are in place, so bindings re-read the filtered
        ' view only once the load has finished.
        RaisePropertyChanged("VMFilteredLK")
        ' The proxy reply is returned in both the success and the failure case, so the caller can
        ' inspect Success itself.
        Return qryResult
    End Function


    ''' <summary>
    ''' Both branches index into VMFilteredLK, not VMLK, so positions refer to the filtered, limited
    ''' view the user sees.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Uses And rather than AndAlso, so both conditions are evaluated for every row; an
            ' empty result passes Nothing to SetCurrentLKViewModelAsync.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            ' An index outside the filtered view gives Nothing through ElementAtOrDefault instead
            ' of throwing.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function


End Class

''' <summary>
''' Row view model for one user right; each field has a value property, a _Label property and a
''' _Visible property.
''' </summary>
Public Class LKUserRightViewModel
    Inherits LKBaseViewModel
    Implements ILKUserRightViewModel

    ''' <summary>
    ''' Keeps the model in the base class's LKBaseModel, so base members work with the same instance
    ''' that this property exposes.
    ''' </summary>
    Public Property LKUserRightModel As LKUserRightModel Implements ILKUserRightViewModel.LKUserRightModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKUserRightModel)
            LKBaseModel = value
            RaisePropertyChanged("LKUserRightModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode, or before a model is assigned, a fixed placeholder Guid is returned
            ' so that bindings still get a value.
            If Bootstrapper.IsDesignMode = True OrElse LKUserRightModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKUserRightModel.ID
            End If
        End Get
    End Property
    Public ReadOnly Property UserRight_Label As String
        Get
            Dim lblResult As String = ""
            ' UserGetLabelDsc fills lblResult by reference; when it reports False, the language
            ' string for the key is used, with the English text as its default.
            If UserGetLabelDsc("UserRight", lblResult) = False Then
                Return XperiosLanguage.GetLanguageString("UserRight", "User Right")
            End If
            Return lblResult
        End Get
    End Property

    Public ReadOnly Property UserRight_Visible As Boolean
        Get
            ' Hide gives False, Show and Notspecified give True, and any other enum value gives
            ' False.
            Select Case UserCodeCheckVisibility("UserRight")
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

    Public ReadOnly Property UserGroupDsc As String Implements ILKUserRightViewModel.UserGroupDsc
        Get
            ' The placeholder text is non-empty, so in design mode UserGroupDsc_Visible shows the
            ' field when visibility is Notspecified.
            If Bootstrapper.IsDesignMode = True OrElse LKUserRightModel Is Nothing Then
                Return "(UserGroupDsc Value)"
            Else
                Return LKUserRightModel.UserGroupDsc
            End If
        End Get
    End Property
    Public ReadOnly Property UserGroupDsc_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("UserGroupDsc", lblResult) = False Then
                Return XperiosLanguage.GetLanguageString("UserGroupDsc", "User Group")
            End If
            Return lblResult
        End Get
    End Property

    Public ReadOnly Property UserGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit setting, the field is shown only if it has text; in VB,
                    ' Nothing = "" is True, so a Nothing value is hidden as well.
                    If UserGroupDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UserID As Guid Implements ILKUserRightViewModel.UserID
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKUserRightModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKUserRightModel.UserID
            End If
        End Get
    End Property
    Public ReadOnly Property UserID_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("UserID", lblResult) = False Then
                Return XperiosLanguage.GetLanguageString("UserID", "User ID")
            End If
            Return lblResult
        End Get
    End Property

    Public ReadOnly Property UserID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID")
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

    Public ReadOnly Property UserGroup As Guid Implements ILKUserRightViewModel.UserGroup
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKUserRightModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKUserRightModel.UserGroup
            End If
        End Get
    End Property
    Public ReadOnly Property UserGroup_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("UserGroup", lblResult) = False Then
                Return XperiosLanguage.GetLanguageString("UserGroup", "User Group")
            End If
            Return lblResult
        End Get
    End Property

    Public ReadOnly Property UserGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserGroup")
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

    Public ReadOnly Property FirstName As String Implements ILKUserRightViewModel.FirstName
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKUserRightModel Is Nothing Then
                Return "(FirstName Value)"
            Else
                Return LKUserRightModel.FirstName
            End If
        End Get
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("FirstName", lblResult) = False Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return lblResult
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as UserGroupDsc_Visible: an empty or Nothing FirstName hides the
                    ' field unless Show is configured.
                    If FirstName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastName As String Implements ILKUserRightViewModel.LastName
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKUserRightModel Is Nothing Then
                Return "(LastName Value)"
            Else
                Return LKUserRightModel.LastName
            End If
        End Get
    End Property
    Public ReadOnly Property LastName_Label As String
        Get
            Dim lblResult As String = ""
            If UserGetLabelDsc("LastName", lblResult) = False Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return lblResult
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing LastName hides the field when no visibility is
                    ' configured.
                    If LastName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The base display name wins when it is non-empty; for example, a base value of ""
            ' with UserGroupDsc "Admins" displays "Admins".
            Dim result As String = MyBase.DisplayName
            If result = "" Then
                result = UserGroupDsc
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Loads the model on demand: if a model is already set, no server call is made and ID is not
    ''' used.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKUserRightModel Is Nothing Then
            Dim itemResult As ServerLKModelReplyContext(Of LKUserRightModel) = Await New UserRightProxy().UserRightLookupItemAsync(ID)
            If itemResult.Success = False Then
                ' On failure the model stays Nothing, so a later call tries the fetch again.
                Return itemResult.ToServerReplyContext
            End If
            LKUserRightModel = itemResult.Model
        End If
        ' After a successful fetch, or when a model is already set, a new default
        ' ServerReplyContext is returned instead of the item reply.
        Return New ServerReplyContext
    End Function


End Class
