' Holds a pay scale lookup list and the view model for each of its entries. LoadLookupItemsAsync
' fills VMLK from PayScaleProxy, giving every item a back-reference to the collection.
' VMFilteredLK then derives a capped, archive-aware view from VMLK, and SetSelectedAsync picks
' from that view. Each item reads its values from the LKPayScaleModel kept in the base
' LKBaseModel, returning placeholders in design mode or when no model is set. VMFilteredLK yields
' Nothing while VMLK is Nothing.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKPayScaleViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKPayScaleViewModel)
        Get

            ' A 36-character filter with a hyphen at position 8 that parses as a GUID is matched
            ' by ID alone, so neither the archive filter nor the LookupTakeNo cap applies.
            Dim FilterID As Guid
            ' The cheap length and hyphen tests run before Guid.TryParse, and the VMLK test keeps
            ' Where from being called on Nothing.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso VMLK IsNot Nothing AndAlso Guid.TryParse(LKFilter, FilterID) Then
                Return VMLK.Where(Function(x) x.ID = FilterID)
            Else
                Try

                    If VMLK Is Nothing Then Return Nothing
                    ' When the base filter yields a list, that list replaces the description
                    ' prefix match below, and only the archive rule and the cap are applied to it.
                    Dim FilteredList As IEnumerable(Of LKPayScaleViewModel) = GetFilteredLKList()

                    If FilteredList IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return FilteredList.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return FilteredList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If

                    Else
                        If XperiosViewModel.IncludeArchive Then
                            ' The prefix match ignores case through ToLower, so filter "gr"
                            ' matches "Grade A" but not "Upgrade".
                            Return VMLK.Where(Function(x) x.PayScaleDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.PayScaleDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If


                Catch ex As Exception

                End Try
            End If

            ' Reached only when the query setup throws, so callers must handle a Nothing result.
            Return Nothing

        End Get
    End Property


    Private m_vmLK As ObservableCollection(Of LKPayScaleViewModel)

    Public Property VMLK() As ObservableCollection(Of LKPayScaleViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKPayScaleViewModel))
            ' The handler is detached from the old collection before the swap and attached to the
            ' new one, so only the current collection stays subscribed.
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

    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        ' Does nothing when VMLK is Nothing or no item has the ID, and notifies only the first
        ' match.
        VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    '###########
    '## Commands
    '###########

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim Reply = Await New PayScaleProxy().PayScaleLookupAsync(Predicate)
        With Reply
            If .Success Then

                ' A new instance goes through the VMLK setter, which re-wires the handler and
                ' raises the change notification for VMLK.
                VMLK = New ObservableCollection(Of LKPayScaleViewModel)
                For Each SM In .ModelList
                    VMLK.Add(New LKPayScaleViewModel With {.LKPayScaleModel = SM, .ParentCollection = Me})
                Next

            Else
                ' A failed reply leaves an empty collection rather than Nothing, so the Count
                ' check below cannot hit a null reference.
                VMLK = New ObservableCollection(Of LKPayScaleViewModel)
            End If
            ' With AutoSelect on, -1 reselects the previously current item by ID in the freshly
            ' loaded list.
            If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)

            ' VMFilteredLK is rebuilt on every read, so this notification makes bindings query it
            ' again against the new VMLK.
            RaisePropertyChanged("VMFilteredLK")

            Return Reply

        End With

    End Function


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        ' If no filtered item has the current ID, or CurrentLKModel is Nothing, the If turns the
        ' comparison into False and FirstOrDefault passes Nothing on.
        If Index = -1 Then
            ' Index -1 reselects the current lookup item by its ID, looking only within the
            ' filtered view.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault)
        Else
            'Set Selected LK Item
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If

    End Function

End Class

''' <summary>
''' A single pay scale lookup entry that exposes the model's description, archive flag and ID, along
''' with per-field labels and visibility.
''' </summary>
Public Class LKPayScaleViewModel
    Inherits LKBaseViewModel
    Implements ILKPayScaleViewModel

    '##################
    '## Model Properties
    '##################
    Public Property LKPayScaleModel As LKPayScaleModel Implements ILKPayScaleViewModel.LKPayScaleModel
        Get
            ' The model lives in the base LKBaseModel, so base members and this typed property
            ' share one instance.
            Return LKBaseModel
        End Get
        Set(value As LKPayScaleModel)
            LKBaseModel = value
            RaisePropertyChanged("LKPayScaleModel")
        End Set
    End Property


    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKPayScaleModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKPayScaleModel.ID
        End Get
    End Property


#Region "Pay Scale"

    Public ReadOnly Property PayScale_Label As String
        Get
            Dim UserLabelDsc As String = ""
            ' A user-defined label wins; otherwise the language string keyed "PayScale" is used,
            ' falling back to "Pay Scale".
            If UserGetLabelDsc("PayScale", UserLabelDsc) Then
                Return UserLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("PayScale", "Pay Scale")
            End If
        End Get
    End Property

    Public ReadOnly Property PayScale_Visible As Boolean
        Get
            ' Notspecified counts as visible, and any value other than the three named ones hides
            ' the field.
            Select Case UserCodeCheckVisibility("PayScale")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select

        End Get
    End Property

#End Region
#Region "Pay Scale Dsc"

    Public ReadOnly Property PayScaleDsc As String Implements ILKPayScaleViewModel.PayScaleDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKPayScaleModel Is Nothing Then Return "(PayScaleDsc Value)"
            Return LKPayScaleModel.PayScaleDsc
        End Get
    End Property

    Public ReadOnly Property PayScaleDsc_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("PayScaleDsc", UserLabelDsc) Then
                Return UserLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("PayScaleDsc", "Pay Scale")
            End If
        End Get
    End Property

    Public ReadOnly Property PayScaleDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayScaleDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Unlike the other fields, an unspecified setting hides the description when it is
                ' empty, and in VB a Nothing string also equals "".
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If PayScaleDsc = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKPayScaleModel Is Nothing Then Return False
            Return LKPayScaleModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim UserLabelDsc As String = ""
            If UserGetLabelDsc("Archive", UserLabelDsc) Then
                Return UserLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    '###########################
    '## Code Behind Properties
    '###########################

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim tmp = MyBase.GetDisplayName()
            ' When the base display name is empty, the pay scale description is shown instead.
            If tmp = "" Then tmp = PayScaleDsc
            Return tmp
        End Get
    End Property

    '###########
    '## Commands
    '###########

    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        ' A fetch happens only when no model is set, so an existing model is never refreshed here.
        If LKPayScaleModel Is Nothing Then
            With Await New PayScaleProxy().PayScaleLookupItemAsync(ID)
                ' On failure the proxy reply is returned converted and the model stays unset; on
                ' success a new empty ServerReplyContext is returned.
                If Not .Success Then Return .ToServerReplyContext
                LKPayScaleModel = .Model
            End With
        End If

        Return New ServerReplyContext
    End Function

End Class
