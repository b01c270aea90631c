' Two view models over lookup data. The first wraps one teacher-activity model kept in the base
' model slot. It exposes the model's Guid fields, each with a label property (a user-supplied text
' first, then a language-string lookup) and a visibility flag from a per-field user check, and it
' can load its own model through a data proxy. The second holds an observable list of
' teacher-contract-agreement view models filled from a proxy lookup. It offers a filtered view
' that is either a direct ID match or the base text filter, and it can auto-select an item after
' loading.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Collections.ObjectModel

Imports Tortenix.Xperios
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Public Class LKTeacherActivityViewModel
    Inherits LKBaseViewModel
    Implements ILKTeacherActivityViewModel


    ''' <summary>
    ''' The typed model lives in the inherited LKBaseModel slot. DirectCast throws if that slot
    ''' holds a different type, and returns Nothing when the slot is empty. The setter raises change
    ''' notification under this property's name.
    ''' </summary>
    Public Overloads Property LKTeacherActivityModel As LKTeacherActivityModel Implements ILKTeacherActivityViewModel.LKTeacherActivityModel
    Get
	 Return DirectCast(Me.LKBaseModel, LKTeacherActivityModel)
	End Get
    Set(value As LKTeacherActivityModel)
        Me.LKBaseModel=value
        Me.RaisePropertyChanged("LKTeacherActivityModel")
    End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
    Get
	 ' Design mode or a missing model returns a constant Guid parsed from a fixed string, so
	 ' bindings never dereference a null model.
	 If Bootstrapper.IsDesignMode OrElse Me.LKTeacherActivityModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        Return Me.LKTeacherActivityModel.ID
	End Get
    End Property


    Public ReadOnly Property TeacherActivity_Label As String
    Get
        Dim MyRet As String = ""
        ' UserGetLabelDsc fills MyRet by reference and returns True when it supplied a label.
        ' Otherwise the language table is asked, with the English text as its default.
        If Not Me.UserGetLabelDsc("TeacherActivity", MyRet) Then
            MyRet = XperiosLanguage.GetLanguageString("TeacherActivity", "Teacher Activity")
        End If
        Return MyRet
    End Get
    End Property
    Public ReadOnly Property TeacherActivity_Visible As Boolean
    Get
        ' Hide gives False and Show gives True. Notspecified defaults to visible, and any other
        ' enum value hides the field.
        Select Case Me.UserCodeCheckVisibility("TeacherActivity")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else : Return False
        End Select
    End Get
    End Property


    Public ReadOnly Property TeacherID As Guid Implements ILKTeacherActivityViewModel.TeacherID
    Get
        If Bootstrapper.IsDesignMode OrElse Me.LKTeacherActivityModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        Return Me.LKTeacherActivityModel.TeacherID
    End Get
    End Property
    Public ReadOnly Property TeacherID_Label As String
    Get
        Dim MyRet As String = ""
        If Not Me.UserGetLabelDsc("TeacherID", MyRet) Then
            MyRet = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
        End If
        Return MyRet
    End Get
    End Property
    Public ReadOnly Property TeacherID_Visible As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("TeacherID")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else : Return False
        End Select
    End Get
    End Property


    Public ReadOnly Property Activity As Guid Implements ILKTeacherActivityViewModel.Activity
    Get
        If Bootstrapper.IsDesignMode OrElse Me.LKTeacherActivityModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        Return Me.LKTeacherActivityModel.Activity
    End Get
    End Property
    Public ReadOnly Property Activity_Label As String
    Get
        Dim MyRet As String = ""
        If Not Me.UserGetLabelDsc("Activity", MyRet) Then
            MyRet = XperiosLanguage.GetLanguageString("Activity", "Activity")
        End If
        Return MyRet
    End Get
    End Property
    Public ReadOnly Property Activity_Visible As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("Activity")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else : Return False
        End Select
    End Get
    End Property


    Public ReadOnly Property ToAssessment As Nullable(Of Guid) Implements ILKTeacherActivityViewModel.ToAssessment
    Get
        ' The constant Guid is returned as a nullable that has a value, so in design mode
        ' ToAssessment_Visible counts as set.
        If Bootstrapper.IsDesignMode OrElse Me.LKTeacherActivityModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        ' With a model, its own nullable is passed through. When it has no value, an empty
        ' nullable (Nothing) comes back.
        If Me.LKTeacherActivityModel IsNot Nothing AndAlso Me.LKTeacherActivityModel.ToAssessment.HasValue Then
            Return Me.LKTeacherActivityModel.ToAssessment
        End If
        Return Nothing
    End Get
    End Property
    Public ReadOnly Property ToAssessment_Label As String
    Get
        Dim MyRet As String = ""
        If Not Me.UserGetLabelDsc("ToAssessment", MyRet) Then
            MyRet = XperiosLanguage.GetLanguageString("ToAssessment", "To Assessment")
        End If
        Return MyRet
    End Get
    End Property

    Public ReadOnly Property ToAssessment_Visible As Boolean
    Get
        Select Case Me.UserCodeCheckVisibility("ToAssessment")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                ' Unlike the other fields, the default visibility here depends on the data. For
                ' example, a model whose ToAssessment is unset yields Nothing, so the field hides.
                ' A model holding a Guid shows it.
                If (Me.ToAssessment Is Nothing) Then
                    Return False
                Else
                    Return True
                End If
            Case Else : Return False
        End Select
    End Get
    End Property


    Public Overrides ReadOnly Property DisplayName As String
    Get
        Return Me.GetDisplayName
    End Get
    End Property

    ''' <summary>
    ''' Loading happens only while no model is attached, so a later call with a different ID keeps
    ''' the existing model. On a failed lookup, the proxy reply is converted and returned, and the
    ''' model stays Nothing. Success returns a fresh ServerReplyContext.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        ' Handle loading own data
        If Me.LKTeacherActivityModel Is Nothing Then
            Dim MyProxy As New Tortenix.Xperios.DataProxy.TeacherActivityProxy
            Dim MyReply = Await MyProxy.TeacherActivityLookupItemAsync(ID)
            If Not MyReply.Success Then Return MyReply.ToServerReplyContext
            Me.LKTeacherActivityModel = MyReply.Model
        End If

        Return New ServerReplyContext
    End Function

End Class


Public Class LKTeacherContractAgreementViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' This backing field is replaced only through the VMLK setter, which moves the
    ''' CollectionChanged subscription along with it.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKTeacherContractAgreementViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKTeacherContractAgreementViewModel)
    Get
        ' A 36-character filter with a hyphen at index 8 matches the hyphenated GUID text layout
        ' (8-4-4-4-12); if it also parses as a GUID, it is taken as an ID and selects that one item
        ' instead of running the text filter.
        Dim MyFilterID As Guid
        If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(LKFilter, MyFilterID) Then
            Return Me.VMLK.Where(Function(item As LKTeacherContractAgreementViewModel) item.ID = MyFilterID)
        Else
            Try
                If Me.VMLK Is Nothing Then Return Nothing
                ' The base filter result is cast to the item type. A Nothing result falls back to
                ' the whole unfiltered list, and any exception during filtering yields Nothing.
                Dim MyVMList = CType(Me.GetFilteredLKList(), IEnumerable(Of LKTeacherContractAgreementViewModel))
                If MyVMList Is Nothing Then
                    Return Me.VMLK
                End If
                Return MyVMList
            Catch ex As Exception
                Return Nothing
            End Try
        End If
    End Get
    End Property
    Public Property VMLK As ObservableCollection(Of LKTeacherContractAgreementViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKTeacherContractAgreementViewModel))
            ' The handler is detached from the old collection before replacing it, so a discarded
            ' list stops calling ListChanged. Assigning Nothing leaves nothing subscribed.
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
        ' The search runs over the full VMLK list, not the filtered view. An unknown ID is
        ' silently ignored.
        Dim MyItem = (From CurItem As LKTeacherContractAgreementViewModel In Me.VMLK Where CurItem.ID = ID).FirstOrDefault
        If MyItem Is Nothing Then Return
        MyItem.LookupChanged("")
    End Sub


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        ' Load data
        Dim MyProxy As New Tortenix.Xperios.DataProxy.TeacherContractAgreementProxy
        ' Predicate is passed straight to the proxy lookup. The default empty string is sent as
        ' given.
        Dim MyReply = Await MyProxy.TeacherContractAgreementLookupAsync(Predicate)
        If Not MyReply.Success Then
            ' On failure the old items are dropped and replaced by an empty collection, so the
            ' list never shows stale data next to a failed reply.
            Me.VMLK = New ObservableCollection(Of LKTeacherContractAgreementViewModel)
        Else
            ' Build view model
            Me.VMLK = New ObservableCollection(Of LKTeacherContractAgreementViewModel)
            For Each CurItem In MyReply.ModelList
                Me.VMLK.Add(New LKTeacherContractAgreementViewModel With {.LKTeacherContractAgreementModel = CurItem, .ParentCollection = Me})
            Next
        End If

        ' Auto-select runs only when items exist, and passes -1 to pick the first eligible item.
        ' VMFilteredLK is then re-raised so bindings re-read the filtered view after the list was
        ' replaced.
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then Await Me.SetSelectedAsync(-1)
        Me.RaisePropertyChanged("VMFilteredLK")

        ' The proxy reply is returned in both branches, so callers can tell a failed load from an
        ' empty result.
        Return MyReply
    End Function


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' With -1, the pick is the first filtered item that is shown and not archived. The VB
            ' And operator evaluates both conditions. If no item qualifies, FirstOrDefault passes
            ' Nothing.
            Await Me.SetCurrentLKViewModelAsync((Me.VMFilteredLK.Where(function(x) x.ShowItem And x.Archive = false)).FirstOrDefault)
        Else
            ' ElementAtOrDefault returns Nothing for an out-of-range index. For example, Index 5
            ' on a three-item filtered view clears the current item instead of throwing.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
