' Builds a consent-question lookup list for binding. LoadLookupItemsAsync fetches models through
' ConsentQuestionProxy, wraps each in an LKConsentQuestionViewModel that points back to the
' collection, and selects a default item. vmFilteredLK then gives a capped and optionally
' archive-free view of that list. Each item view model reads its fields from the wrapped model,
' returning placeholder values in design mode or when no model is set, and pairs each field with a
' user-overridable label and a visibility flag. vmLK must be loaded before vmFilteredLK,
' SetSelected or RefreshModifiedItem can return or act on items.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels


''' <summary>
''' Collection of consent question items
''' </summary>
''' <remarks></remarks>
Public Class LKConsentQuestionViewModelCollection
    Inherits LKBaseViewModelCollection

#Region " Properties "
    ''' <summary>
    ''' Filtered view used for display and selection. It returns Nothing when vmLK is unset or when
    ''' building the query throws. When GetFilteredLKList supplies a list, that list is used.
    ''' Otherwise it falls back to a case-insensitive prefix match of ConsentQuestionDsc against
    ''' LKFilter. For example, with LKFilter "ph", the descriptions "Photo use" and "Phone contact"
    ''' match but "Email" does not. Archived items are dropped unless IncludeArchive is set, and the
    ''' result is capped at LookupTakeNo items.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKConsentQuestionViewModel)
        Get
            If vmLK Is Nothing Then
                Return Nothing
            End If
            Try
                Dim L As IEnumerable(Of LKConsentQuestionViewModel) = GetFilteredLKList()
                If L IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return L.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        ' The archive filter runs before Take, so the cap counts only non-archived
                        ' items.
                        Return L.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' With archives included, only the prefix test decides membership.
                        Return vmLK.Where(Function(x) x.ConsentQuestionDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.ConsentQuestionDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Replacing the collection moves the CollectionChanged subscription from the old instance to
    ''' the new one. Only "vmLK" is announced here, so callers that change the contents must raise
    ''' "vmFilteredLK" themselves, as LoadLookupItemsAsync does.
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKConsentQuestionViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKConsentQuestionViewModel))
            If m_vmLK IsNot Nothing Then
                ' Detaching first stops events from a discarded collection from reaching this
                ' object, and stops that collection from keeping a reference to it.
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private m_vmLK As ObservableCollection(Of LKConsentQuestionViewModel)

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

#End Region

#Region " Functions "

    ''' <summary>
    ''' Sets CurrentLKModel from the filtered view. Passing -1 picks a default item, and any other
    ''' Index is a position within vmFilteredLK, not within vmLK.
    ''' </summary>
    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            ' Picks the first filtered item that is shown and not archived. Given [A archived, B
            ' with ShowItem False, C], this selects C. If nothing qualifies, the result is
            ' Nothing.
            Me.CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            Me.CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub
    ''' <summary>
    ''' Looks the item up in the full vmLK, so items hidden by the filter or cap can still be
    ''' refreshed. The ID must be present; otherwise FirstOrDefault yields Nothing and the
    ''' LookupChanged call cannot run.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        Dim LK As LKConsentQuestionViewModel = vmLK.Where(Function(x) x.ID = ID).FirstOrDefault
        LK.LookupChanged("")
    End Sub
#End Region
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Fetches the lookup rows for Predicate, optionally from the master source, and rebuilds vmLK
    ''' from scratch. The proxy reply is returned unchanged, so callers can inspect Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim P As New ConsentQuestionProxy
        Dim LKLR As ServerLKModelListReplyContext(Of LKConsentQuestionModel) = Await P.ConsentQuestionLookupAsync(Predicate, UseMaster)
        If LKLR.Success = False Then
            ' On failure the list becomes empty rather than Nothing, so vmFilteredLK and bindings
            ' still see a valid collection.
            Me.vmLK = New ObservableCollection(Of LKConsentQuestionViewModel)
        Else
            ' The new collection is assigned before filling, so the vmLK setter has already
            ' attached ListChanged and each Add raises CollectionChanged.
            Me.vmLK = New ObservableCollection(Of LKConsentQuestionViewModel)
            For Each M As LKConsentQuestionModel In LKLR.ModelList
                Dim V As New LKConsentQuestionViewModel
                V.LKConsentQuestionModel = M
                ' The back-reference gives each item access to the collection that owns it.
                V.ParentCollection = Me
                vmLK.Add(V)
            Next
        End If
        ' Raised after the list is filled, because the vmLK setter only announces vmLK itself.
        Me.RaisePropertyChanged("vmFilteredLK")
        ' When no rows were loaded, no selection is attempted and CurrentLKModel keeps its earlier
        ' value.
        If vmLK.Count > 0 Then
            Me.SetSelected(-1)
        End If
        Return LKLR
    End Function

End Class

''' <summary>
''' Read-only view of one consent question. Each data property returns a fixed placeholder in design
''' mode or when LKConsentQuestionModel is Nothing, and the model's value otherwise. Each *_Label
''' and *_Visible companion is resolved from user settings.
''' </summary>
Public Class LKConsentQuestionViewModel
    Inherits LKBaseViewModel
    Implements ILKConsentQuestionViewModel


#Region " Properties "

    ''' <summary>
    ''' Set by the collection loader or by GetItem. Because this is an auto-property, assigning it
    ''' raises no change notification by itself.
    ''' </summary>
    Public Property LKConsentQuestionModel As LKConsentQuestionModel Implements ILKConsentQuestionViewModel.LKConsentQuestionModel

#Region " View Properties "
    ''' <summary>
    ''' Returns a fixed constant instead of the model's ID in design mode or when no model is
    ''' attached.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid Implements ILKConsentQuestionViewModel.ID
        Get
            If Bootstrapper.isDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.LKConsentQuestionModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKConsentQuestionModel.ID
            End If
        End Get
    End Property
    ''' <summary>
    ''' First asks UserGetLabelDsc for a user-specific label, which fills LBL ByRef. When that
    ''' reports False, it falls back to the language string for the key, with the English text as
    ''' its default. Every *_Label property below follows this pattern.
    ''' </summary>
    Public ReadOnly Property ConsentQuestion_Label As String
        Get
            Dim LBL As String = ""
            If UserGetLabelDsc("ConsentQuestion", LBL) = False Then
                LBL = Language.GetLanguageString("ConsentQuestion", "Consent Question")
            End If
            Return LBL
        End Get
    End Property

    ''' <summary>
    ''' VisibleNotNull is treated like Visible here, with no value check, and any unlisted enum
    ''' value hides the field.
    ''' </summary>
    Public ReadOnly Property ConsentQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The placeholder text keeps the designer and unbound rows readable. This value also drives
    ''' prefix filtering and DisplayName.
    ''' </summary>
    Public ReadOnly Property ConsentQuestionDsc As String Implements ILKConsentQuestionViewModel.ConsentQuestionDsc
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(ConsentQuestionDsc Value)"
            End If
            If Me.LKConsentQuestionModel Is Nothing Then
                Return "(ConsentQuestionDsc Value)"
            Else
                Return LKConsentQuestionModel.ConsentQuestionDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ConsentQuestionDsc_Label As String
        Get
            Dim LBL As String = ""
            If UserGetLabelDsc("ConsentQuestionDsc", LBL) = False Then
                LBL = Language.GetLanguageString("ConsentQuestionDsc", "Consent Question")
            End If
            Return LBL
        End Get
    End Property

    Public ReadOnly Property ConsentQuestionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    ' A VB string comparison with "" is also True for Nothing, so a missing
                    ' description hides the field under VisibleNotNull.
                    If Me.ConsentQuestionDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ConsentQuestionPositive As String Implements ILKConsentQuestionViewModel.ConsentQuestionPositive
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(ConsentQuestionPositive Value)"
            End If
            If Me.LKConsentQuestionModel Is Nothing Then
                Return "(ConsentQuestionPositive Value)"
            Else
                Return LKConsentQuestionModel.ConsentQuestionPositive
            End If
        End Get
    End Property

    Public ReadOnly Property ConsentQuestionPositive_Label As String
        Get
            Dim LBL As String = ""
            If UserGetLabelDsc("ConsentQuestionPositive", LBL) = False Then
                LBL = Language.GetLanguageString("ConsentQuestionPositive", "Consent Question Positive")
            End If
            Return LBL
        End Get
    End Property

    Public ReadOnly Property ConsentQuestionPositive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestionPositive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    ' As with the description, an empty or Nothing text counts as "null" for
                    ' VisibleNotNull.
                    If Me.ConsentQuestionPositive = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ConsentQuestionNegative As String Implements ILKConsentQuestionViewModel.ConsentQuestionNegative
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(ConsentQuestionNegative Value)"
            End If
            If Me.LKConsentQuestionModel Is Nothing Then
                Return "(ConsentQuestionNegative Value)"
            Else
                Return LKConsentQuestionModel.ConsentQuestionNegative
            End If
        End Get
    End Property

    Public ReadOnly Property ConsentQuestionNegative_Label As String
        Get
            Dim LBL As String = ""
            If UserGetLabelDsc("ConsentQuestionNegative", LBL) = False Then
                LBL = Language.GetLanguageString("ConsentQuestionNegative", "Consent Question Negative")
            End If
            Return LBL
        End Get
    End Property

    Public ReadOnly Property ConsentQuestionNegative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestionNegative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    ' Same empty-or-Nothing test, applied to the negative answer text.
                    If Me.ConsentQuestionNegative = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ConsentQuestionAdditionalText As String Implements ILKConsentQuestionViewModel.ConsentQuestionAdditionalText
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(ConsentQuestionAdditionalText Value)"
            End If
            If Me.LKConsentQuestionModel Is Nothing Then
                Return "(ConsentQuestionAdditionalText Value)"
            Else
                Return LKConsentQuestionModel.ConsentQuestionAdditionalText
            End If
        End Get
    End Property

    Public ReadOnly Property ConsentQuestionAdditionalText_Label As String
        Get
            Dim LBL As String = ""
            If UserGetLabelDsc("ConsentQuestionAdditionalText", LBL) = False Then
                LBL = Language.GetLanguageString("ConsentQuestionAdditionalText", "Consent Question Additional Text")
            End If
            Return LBL
        End Get
    End Property

    Public ReadOnly Property ConsentQuestionAdditionalText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestionAdditionalText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    ' Same empty-or-Nothing test, applied to the additional text.
                    If Me.ConsentQuestionAdditionalText = "" Then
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
    ''' Returns 1 when there is no model or in design mode, so a placeholder item passes the
    ''' VisibleNotNull check below.
    ''' </summary>
    Public ReadOnly Property ContactCategory As Integer Implements ILKConsentQuestionViewModel.ContactCategory
        Get
            If Bootstrapper.isDesignMode = True Then
                Return 1
            End If
            If Me.LKConsentQuestionModel Is Nothing Then
                Return 1
            Else
                Return LKConsentQuestionModel.ContactCategory
            End If
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim LBL As String = ""
            If UserGetLabelDsc("ContactCategory", LBL) = False Then
                LBL = Language.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return LBL
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    ' For this Integer field, 0 stands in for "no value" under VisibleNotNull.
                    If Me.ContactCategory = 0 Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MinorOrAdult As Byte Implements ILKConsentQuestionViewModel.MinorOrAdult
        Get
            If Bootstrapper.isDesignMode = True Then
                Return 0
            End If
            If Me.LKConsentQuestionModel Is Nothing Then
                Return 0
            Else
                Return LKConsentQuestionModel.MinorOrAdult
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied formatted value takes priority. Otherwise the code maps 0, 1 and 2 to
    ''' "Both", "Minor" and "Adult", and any other byte to an empty string. For example, a model
    ''' value of 2 gives "Adult", and design mode gives 0, which is "Both". These fallback strings
    ''' do not go through Language.
    ''' </summary>
    Public ReadOnly Property MinorOrAdult_Formatted As String
        Get
            Dim LBL As String = ""
            If UserGetFormattedValue("MinorOrAdult", LBL) = False Then
                Select Case MinorOrAdult
                    Case 0
                        LBL = "Both"
                    Case 1
                        LBL = "Minor"
                    Case 2
                        LBL = "Adult"
                    Case Else
                        LBL = ""
                End Select
            End If
            Return LBL
        End Get
    End Property

    Public ReadOnly Property MinorOrAdult_Label As String
        Get
            Dim LBL As String = ""
            If UserGetLabelDsc("MinorOrAdult", LBL) = False Then
                LBL = Language.GetLanguageString("MinorOrAdult", "Minor Or Adult")
            End If
            Return LBL
        End Get
    End Property

    Public ReadOnly Property MinorOrAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MinorOrAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    ' There is no zero check here, because 0 is a mapped value ("Both") in
                    ' MinorOrAdult_Formatted.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ValidMonths As Byte Implements ILKConsentQuestionViewModel.ValidMonths
        Get
            If Bootstrapper.isDesignMode = True Then
                Return 1
            End If
            If Me.LKConsentQuestionModel Is Nothing Then
                Return 1
            Else
                Return LKConsentQuestionModel.ValidMonths
            End If
        End Get
    End Property

    Public ReadOnly Property ValidMonths_Label As String
        Get
            Dim LBL As String = ""
            If UserGetLabelDsc("ValidMonths", LBL) = False Then
                LBL = Language.GetLanguageString("ValidMonths", "Valid Months")
            End If
            Return LBL
        End Get
    End Property

    Public ReadOnly Property ValidMonths_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ValidMonths")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    ' VisibleNotNull shows the field even when ValidMonths is 0, unlike OrderBy
                    ' and ContactCategory.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OrderBy As Integer Implements ILKConsentQuestionViewModel.OrderBy
        Get
            If Bootstrapper.isDesignMode = True Then
                Return 1
            End If
            If Me.LKConsentQuestionModel Is Nothing Then
                Return 1
            Else
                Return LKConsentQuestionModel.OrderBy
            End If
        End Get
    End Property

    Public ReadOnly Property OrderBy_Label As String
        Get
            Dim LBL As String = ""
            If UserGetLabelDsc("OrderBy", LBL) = False Then
                LBL = Language.GetLanguageString("OrderBy", "Order By")
            End If
            Return LBL
        End Get
    End Property

    Public ReadOnly Property OrderBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OrderBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    ' An OrderBy of 0 is treated as empty and hidden under VisibleNotNull.
                    If Me.OrderBy = 0 Then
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
    ''' The collection's filters and SetSelected read this. Returning False without a model keeps
    ''' placeholder items in the non-archived view.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean Implements ILKConsentQuestionViewModel.Archive
        Get
            If Bootstrapper.isDesignMode = True Then
                Return False
            End If
            If Me.LKConsentQuestionModel Is Nothing Then
                Return False
            Else
                Return LKConsentQuestionModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim LBL As String = ""
            If UserGetLabelDsc("Archive", LBL) = False Then
                LBL = Language.GetLanguageString("Archive", "Archive")
            End If
            Return LBL
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    ' Archive is a Boolean with no "null" state, so VisibleNotNull always shows
                    ' it.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Uses the stored abbreviation when GetAbbrv returns one. Otherwise it derives one from
    ''' DisplayName, which may in turn fall back to ConsentQuestionDsc.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim A As String = GetAbbrv()
            If A = "" Then
                A = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return A
        End Get
    End Property

    ''' <summary>
    ''' An explicit display name wins. An empty one falls back to the description, so the
    ''' placeholder text appears when no model is set.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim A As String = GetDisplayName()
            If A = "" Then
                A = Me.ConsentQuestionDsc
            End If
            Return A
        End Get
    End Property

#End Region

#Region " Functions "

    ''' <summary>
    ''' Loads a single item by ID, never from the master source. On failure the proxy's reply is
    ''' converted and returned, and the current model is left untouched. On success the model is
    ''' replaced and a new ServerReplyContext is returned. No property change is raised here, so
    ''' bound views are not told about the new values.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        Dim DP As New ConsentQuestionProxy
        Dim SLKR As ServerLKModelReplyContext(Of LKConsentQuestionModel) = Await DP.ConsentQuestionLookupItemAsync(ID, False)
        If SLKR.Success = False Then
            Return SLKR.ToServerReplyContext
        End If

        Me.LKConsentQuestionModel = SLKR.Model

        Return New ServerReplyContext

    End Function

#End Region

End Class
