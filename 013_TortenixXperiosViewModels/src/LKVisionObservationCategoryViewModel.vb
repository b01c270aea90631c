' Lookup list and item view models for vision observation categories. The collection fetches
' models from VisionObservationCategoryProxy, wraps each in an item view model that points back to
' the collection, and keeps the list in VMLK. VMFilteredLK derives the visible subset from VMLK,
' LKFilter and the XperiosViewModel archive and take-count settings. Selection always goes through
' VMFilteredLK, so LoadLookupItemsAsync must fill VMLK before SetSelectedAsync runs. Item
' properties read the wrapped model, fall back to placeholders in design mode or when no model is
' set, and get labels and visibility from user settings.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Holds the loaded lookup items and exposes a filtered, capped view of them for binding.
''' </summary>
Public Class LKVisionObservationCategoryViewModelCollection
    Inherits LKBaseViewModelCollection
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKVisionObservationCategoryViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 has the layout of a hyphenated Guid
            ' string. If VMLK is Nothing this test fails, and the Else branch returns Nothing.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso VMLK IsNot Nothing Then

                ' In this branch only a case-insensitive prefix match on the description is
                ' applied: no archive rule, no LookupTakeNo cap, and GetFilteredLKList is not
                ' consulted.
                Return VMLK.Where(Function(x) _
                   x.VisionObservationCategoryDsc.ToLower().StartsWith(LKFilter.ToLower()))

            Else
                Try
                    If VMLK Is Nothing Then Return Nothing

                    ' A non-Nothing list from GetFilteredLKList replaces the prefix match
                    ' completely, and only the archive rule and the cap are applied to it. If the
                    ' result cannot be cast to this element type, CType throws and the Catch
                    ' returns Nothing.
                    Dim filteredCollection As IEnumerable(Of LKVisionObservationCategoryViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKVisionObservationCategoryViewModel))

                    If Not filteredCollection Is Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return filteredCollection.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            ' Archived items are removed before Take, so the cap counts only
                            ' active items. With LookupTakeNo 10 and 15 matches of which 3 are
                            ' archived, the first 10 of the 12 active ones are returned.
                            Return filteredCollection.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            ' Both sides are lowered before StartsWith, so the filter "abc"
                            ' matches a description "ABC Category" but not "Category ABC".
                            Return VMLK.Where(Function(x) _
                           x.VisionObservationCategoryDsc.ToLower().StartsWith(LKFilter.ToLower())) _
                            .Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) _
                           x.VisionObservationCategoryDsc.ToLower().StartsWith(LKFilter.ToLower()) _
                           AndAlso x.Archive = False) _
                .Take(XperiosViewModel.LookupTakeNo)
                        End If

                    End If
                Catch ex As Exception
                    ' Callers must handle Nothing as well as an empty sequence, because any
                    ' exception while building the sequence ends here.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    ''' <summary>
    ''' Backing field for VMLK. Change it only through the property, so the CollectionChanged
    ''' handler stays attached to exactly the current collection.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKVisionObservationCategoryViewModel)
    Public Property VMLK() As ObservableCollection(Of LKVisionObservationCategoryViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKVisionObservationCategoryViewModel))

            ' Detaching from the outgoing collection stops it calling ListChanged after it has
            ' been replaced.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            ' Raised on every assignment, even when the same instance is set again.
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Requires VMLK to be set and to contain an item with this ID. LookupChanged is called on the
    ''' first match only.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        VMLK.Where(Function(lkvo) lkvo.ID = ID).FirstOrDefault().LookupChanged("")
    End Sub


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Threading.Tasks.Task(Of ServerReplyContext)
        ' Predicate is passed to the proxy unchanged. An empty string is the default.
        Dim result As ServerLKModelListReplyContext(Of LKVisionObservationCategoryModel) =
            Await (New VisionObservationCategoryProxy()).VisionObservationCategoryLookupAsync(Predicate)
        ' A failed reply still replaces VMLK with an empty collection, so stale items from an
        ' earlier load never remain.
        If Not result.Success Then
            VMLK = New ObservableCollection(Of LKVisionObservationCategoryViewModel)
        Else

            ' The new collection is assigned before items are added. Each Add therefore raises
            ' CollectionChanged to ListChanged through the setter's handler.
            VMLK = New ObservableCollection(Of LKVisionObservationCategoryViewModel)

            For Each M In result.ModelList
                ' ParentCollection links each item back to this collection, which
                ' RefreshModifiedItem-style updates on the item rely on.
                Dim VM As New LKVisionObservationCategoryViewModel() With {
                .LKVisionObservationCategoryModel = M,
                .ParentCollection = Me
            }
                VMLK.Add(VM)
            Next
        End If

        ' Automatic selection happens only when something was loaded, and it uses the -1 selector
        ' of SetSelectedAsync.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If
        ' VMFilteredLK has no setter, so bound views re-read it only after this notification.
        RaisePropertyChanged("VMFilteredLK")
        ' The reply is returned whether or not it succeeded, and callers check Success themselves.
        Return result
    End Function

    ''' <summary>
    ''' Index is a position in VMFilteredLK, not in VMLK, so it depends on the current filter,
    ''' archive setting and cap.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            ' -1 selects the filtered item whose ID is the all-zero Guid. Items with no model
            ' report that ID. If no such item is in the filtered view, FirstOrDefault passes
            ' Nothing.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(M) M.ID = Guid.Parse("00000000-0000-0000-0000-000000000000")).FirstOrDefault())
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class
''' <summary>
''' Wraps one category model for display. Each value property has matching _Label and _Visible
''' properties that resolve user overrides.
''' </summary>
Public Class LKVisionObservationCategoryViewModel
    Inherits LKBaseViewModel
    Implements ILKVisionObservationCategoryViewModel

    ''' <summary>
    ''' The model is stored in the base class's LKBaseModel, so this property and the base class
    ''' always see the same object.
    ''' </summary>
    Public Property LKVisionObservationCategoryModel As LKVisionObservationCategoryModel Implements ILKVisionObservationCategoryViewModel.LKVisionObservationCategoryModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKVisionObservationCategoryModel)
            LKBaseModel = value
            RaisePropertyChanged("LKVisionObservationCategoryModel")
        End Set
    End Property

    ''' <summary>
    ''' Design mode and a missing model both yield the all-zero Guid, which SetSelectedAsync(-1)
    ''' looks for.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKVisionObservationCategoryModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionObservationCategoryModel.ID
        End Get
    End Property


    ''' <summary>
    ''' A user-defined label wins. Otherwise the language string for the key is used, with the
    ''' English text as its default.
    ''' </summary>
    Public ReadOnly Property VisionObservationCategory_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VisionObservationCategory", result) Then
                result = XperiosLanguage.GetLanguageString("VisionObservationCategory", "Vision Observation Category")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hide gives False. Show and Notspecified give True. Any other enum value falls through to
    ''' False.
    ''' </summary>
    Public ReadOnly Property VisionObservationCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This value drives the prefix filtering in VMFilteredLK and the DisplayName fallback.
    ''' </summary>
    Public ReadOnly Property VisionObservationCategoryDsc As String Implements ILKVisionObservationCategoryViewModel.VisionObservationCategoryDsc
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VisionObservationCategoryDsc Value)"
            End If
            ' With no model, the placeholder text is returned rather than an empty string, so
            ' filtering and visibility still have a non-empty value.
            If LKVisionObservationCategoryModel Is Nothing Then Return "(VisionObservationCategoryDsc Value)"
            Return LKVisionObservationCategoryModel.VisionObservationCategoryDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VisionObservationCategoryDsc", result) Then
                result = XperiosLanguage.GetLanguageString("VisionObservationCategoryDsc", "Vision Observation Category")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VisionObservationCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike most fields here, an unspecified setting hides the field when the
                    ' value is empty. With no model, the placeholder is non-empty, so the field
                    ' stays visible.
                    If VisionObservationCategoryDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VisionObservationCategoryNo As Byte Implements ILKVisionObservationCategoryViewModel.VisionObservationCategoryNo
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Design mode and a missing model both report 1 rather than 0.
            If LKVisionObservationCategoryModel Is Nothing Then Return 1
            Return LKVisionObservationCategoryModel.VisionObservationCategoryNo
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VisionObservationCategoryNo", result) Then
                result = XperiosLanguage.GetLanguageString("VisionObservationCategoryNo", "Vision Observation Category No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VisionObservationCategoryNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategoryNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property CategoryExplanation As String Implements ILKVisionObservationCategoryViewModel.CategoryExplanation
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CategoryExplanation Value)"
            End If
            If LKVisionObservationCategoryModel Is Nothing Then Return "(CategoryExplanation Value)"
            Return LKVisionObservationCategoryModel.CategoryExplanation
        End Get
    End Property
    Public ReadOnly Property CategoryExplanation_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CategoryExplanation", result) Then
                result = XperiosLanguage.GetLanguageString("CategoryExplanation", "Category Explanation")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CategoryExplanation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CategoryExplanation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the description, an empty explanation hides the field only when
                    ' visibility is not specified. An explicit Show still displays it.
                    If CategoryExplanation = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property NoOfQuestions As Byte Implements ILKVisionObservationCategoryViewModel.NoOfQuestions
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If LKVisionObservationCategoryModel Is Nothing Then Return 1
            Return LKVisionObservationCategoryModel.NoOfQuestions
        End Get
    End Property
    Public ReadOnly Property NoOfQuestions_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("NoOfQuestions", result) Then
                result = XperiosLanguage.GetLanguageString("NoOfQuestions", "No Of Questions")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property NoOfQuestions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfQuestions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection As Guid Implements ILKVisionObservationCategoryViewModel.VisionObservationSection
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' With no model, the section reads as the all-zero Guid, the same as ID.
            If LKVisionObservationCategoryModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionObservationCategoryModel.VisionObservationSection
        End Get
    End Property
    Public ReadOnly Property VisionObservationSection_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VisionObservationSection", result) Then
                result = XperiosLanguage.GetLanguageString("VisionObservationSection", "Vision Observation Section")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' An item without a model counts as not archived, so the archive filter in
            ' VMFilteredLK keeps it.
            If LKVisionObservationCategoryModel Is Nothing Then Return False
            Return LKVisionObservationCategoryModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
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
            End Select
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A non-empty result from GetDisplayName takes precedence. Only an empty string falls
            ' back to the description.
            Dim result As String = GetDisplayName()
            If result = "" Then
                result = VisionObservationCategoryDsc
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' The server is queried only when no model is set yet. Otherwise ID is ignored and no call is
    ''' made.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Threading.Tasks.Task(Of ServerReplyContext)
        If LKVisionObservationCategoryModel Is Nothing Then
            Dim result As ServerLKModelReplyContext(Of LKVisionObservationCategoryModel) =
                Await (New VisionObservationCategoryProxy()).VisionObservationCategoryLookupItemAsync(ID)
            ' On failure the model stays Nothing, and the failed reply is converted and passed
            ' back to the caller.
            If Not result.Success Then Return result.ToServerReplyContext()
            LKVisionObservationCategoryModel = result.Model
        End If
        ' A new reply context is returned both after a successful load and when the model was
        ' already present.
        Return New ServerReplyContext
    End Function

End Class
