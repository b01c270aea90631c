' Lookup view models for activity-rate-language records: the collection fetches models through
' ActivityRateLanguageProxy, wraps each one in an item view model that points back to the
' collection, and exposes a filtered sequence for binding. Each item exposes its model's fields
' read-only, along with a label and a visibility flag for each field. Labels come from user
' settings, with a language-string fallback. A load replaces VMLK, optionally selects the first
' visible, non-archived item, and then announces VMFilteredLK so bindings re-read the computed
' filter. EnsureItemLoadedAsync fills a single item's model on demand when none is set.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Public Class LKActivityRateLanguageViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKActivityRateLanguageViewModel)
        Get
            ' Text 36 characters long with a dash at index 8 is treated as a Guid, for example
            ' "3f2504e0-4f89-11d3-9a0c-0305e82c3301", and matches at most the item with that ID;
            ' this branch runs outside the Try below.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID = Guid.Parse(LKFilter))
            Else
                ' With no list loaded, or on any exception, the result is Nothing. When the base
                ' filter yields Nothing, the whole VMLK is returned unfiltered.
                Try
                    If VMLK Is Nothing Then
                        Return Nothing
                    End If

                    Dim list = GetFilteredLKList()
                    If list IsNot Nothing Then
                        Return list
                    End If
                    Return VMLK

                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKActivityRateLanguageViewModel)
    Public Property VMLK As ObservableCollection(Of LKActivityRateLanguageViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKActivityRateLanguageViewModel))
            ' Detaching from the old collection before attaching to the new one keeps a replaced
            ' collection from still calling ListChanged on this instance.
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
    ''' Receives CollectionChanged from the current VMLK but does nothing, so adding or removing
    ''' items does not by itself raise VMFilteredLK.
    ''' </summary>
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub


    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The ID must be present in VMLK, because FirstOrDefault returns Nothing otherwise and the
        ' LookupChanged call then fails.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim reply = Await New ActivityRateLanguageProxy().ActivityRateLanguageLookupAsync(Predicate)

        ' A failed reply still replaces VMLK with an empty collection, so an earlier list is not
        ' kept; the reply is returned so the caller can inspect Success.
        If reply.Success = False Then
            Me.VMLK = New ObservableCollection(Of LKActivityRateLanguageViewModel)()
        Else
            Me.VMLK = New ObservableCollection(Of LKActivityRateLanguageViewModel)()

            For Each item As LKActivityRateLanguageModel In reply.ModelList
                ' Setting ParentCollection links each item back to this collection.
                Me.VMLK.Add(New LKActivityRateLanguageViewModel() With {
                    .LKActivityRateLanguageModel = item,
                    .ParentCollection = Me
                })
            Next
        End If

        ' Index -1 asks SetSelectedAsync for the first shown, non-archived item rather than a
        ' position.
        If AutoSelect AndAlso Me.VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If
        ' VMFilteredLK is computed, so bindings only see the new VMLK after this notification.
        RaisePropertyChanged("VMFilteredLK")
        Return reply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' When no filtered item is both shown and not archived, FirstOrDefault passes Nothing
            ' to SetCurrentLKViewModelAsync.
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
            Exit Function
        End If
        ' Index counts positions in the filtered sequence, not in VMLK, so index 0 is the first
        ' item that passed the filter.
        Await SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))

    End Function

End Class

''' <summary>
''' Wraps one LKActivityRateLanguageModel, held in the base class's LKBaseModel, and exposes its
''' fields together with per-user labels and visibility.
''' </summary>
Public Class LKActivityRateLanguageViewModel
    Inherits LKBaseViewModel
    Implements ILKActivityRateLanguageViewModel

#Region "Models"

    ''' <summary>
    ''' The underlying model
    ''' </summary>
    Public Property LKActivityRateLanguageModel As LKActivityRateLanguageModel Implements ILKActivityRateLanguageViewModel.LKActivityRateLanguageModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKActivityRateLanguageModel)
            ' The base class stores the model; the extra notification lets bindings on this typed
            ' property refresh as well.
            Me.LKBaseModel = value
            'if LKBaseModel changes in the base, raise a PropertyChangedEvent
            Me.RaisePropertyChanged("LKActivityRateLanguageModel")
        End Set
    End Property


#End Region

#Region "Model Property Wrappers"

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode or before a model is set, a fixed Guid is returned without touching
            ' the model; ActivityRate and Language follow the same rule.
            If Bootstrapper.IsDesignMode OrElse
                Me.LKActivityRateLanguageModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKActivityRateLanguageModel.ID
        End Get
    End Property

    Public ReadOnly Property ActivityRateLanguage_Label As String
        Get
            Dim languageDsc As String = ""
            ' A user-defined label wins; when UserGetLabelDsc returns False, the localized string
            ' for the same key is used, with the English text as default. The other _Label
            ' properties work the same way.
            If UserGetLabelDsc("ActivityRateLanguage", languageDsc) = False Then
                languageDsc = XperiosLanguage.GetLanguageString("ActivityRateLanguage", "Activity Rate Language")
            End If
            Return languageDsc
        End Get
    End Property

    Public ReadOnly Property ActivityRateLanguage_Visible As Boolean
        Get
            ' Hide maps to False, Show and Notspecified map to True, and any other value maps to
            ' False; ActivityRate_Visible and Language_Visible use the same mapping.
            Select Case Me.UserCodeCheckVisibility("ActivityRateLanguage")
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

    Public ReadOnly Property ActivityRate As Guid Implements ILKActivityRateLanguageViewModel.ActivityRate

        Get
            If Bootstrapper.IsDesignMode OrElse
            Me.LKActivityRateLanguageModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKActivityRateLanguageModel.ActivityRate
        End Get


    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim languageDsc As String = ""
            If UserGetLabelDsc("ActivityRate", languageDsc) = False Then
                languageDsc = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return languageDsc
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate")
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

    Public ReadOnly Property Language As Guid Implements ILKActivityRateLanguageViewModel.Language

        Get
            If Bootstrapper.IsDesignMode OrElse
            Me.LKActivityRateLanguageModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKActivityRateLanguageModel.Language
        End Get


    End Property

    Public ReadOnly Property Language_Label As String
        Get
            Dim languageDsc As String = ""
            If UserGetLabelDsc("Language", languageDsc) = False Then
                languageDsc = XperiosLanguage.GetLanguageString("Language", "Language")
            End If
            Return languageDsc
        End Get
    End Property

    Public ReadOnly Property Language_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Language")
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

    Public ReadOnly Property ActivityRateDsc As String Implements ILKActivityRateLanguageViewModel.ActivityRateDsc

        Get
            If Bootstrapper.IsDesignMode OrElse
            Me.LKActivityRateLanguageModel Is Nothing Then Return "(ActivityRateDsc Value)"
            Return Me.LKActivityRateLanguageModel.ActivityRateDsc
        End Get

    End Property

    Public ReadOnly Property ActivityRateDsc_Label As String
        Get
            Dim fieldDsc As String = ""
            If UserGetLabelDsc("ActivityRateDsc", fieldDsc) = False Then
                ' The default caption is "Activity Rate", the same as ActivityRate_Label, although
                ' the key is different.
                fieldDsc = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return fieldDsc
        End Get
    End Property

    Public ReadOnly Property ActivityRateDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other fields, Notspecified hides this one when the description is
                    ' empty. Since Visual Basic treats Nothing = "" as True, a Nothing description
                    ' is hidden too. In design mode the placeholder is non-empty, so the field
                    ' shows.
                    If ActivityRateDsc = "" Then Return False
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "Designer Properties"

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The text comes from the base class's GetDisplayName.
            Return GetDisplayName()
        End Get
    End Property

#End Region

#Region "ViewModel Specific"

    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)


        ' When a model is already set, no server call is made and ID is ignored; an empty
        ' ServerReplyContext is returned.
        If Me.LKActivityRateLanguageModel IsNot Nothing Then
            Return New ServerReplyContext
        End If

        Dim reply = Await New ActivityRateLanguageProxy().ActivityRateLanguageLookupItemAsync(ID)

        If reply.Success = False Then
            ' On failure the model stays Nothing, so a later call retries the lookup.
            Return reply.ToServerReplyContext()
        End If

        ' Assigning through the property also raises LKActivityRateLanguageModel, so bound
        ' wrappers refresh.
        Me.LKActivityRateLanguageModel = reply.Model


        Return New ServerReplyContext
    End Function

#End Region

End Class
