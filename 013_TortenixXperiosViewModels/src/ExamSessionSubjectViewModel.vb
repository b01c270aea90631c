' Wraps an ExamSessionSubjectModel, which pairs an ExamSession Guid with a Subject Guid under its
' own ExamSessionSubject key, as a bindable item that can sit in an
' ExamSessionSubjectViewModelCollection. The three key properties read ItemModel once it is loaded
' and otherwise read LKExamSessionSubjectViewModel. Their setters write only to ItemModel and flag
' the item, and its collection when attached, as modified. Many read-only ExamSession_* and
' Subject_* properties reach through the linked records, each with label and visibility members
' that ask user-code hooks before built-in fallbacks. GetItemAsync loads through
' ExamSessionSubjectProxy, SaveDataAsync writes back and syncs, and LoadLookupsAsync fills
' ExamSessionLK and SubjectLK.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionSubjectViewModel
    Inherits ListModifyItemBaseViewModel

    Private m_ExamSession_ExamSessionLK As LKExamSessionViewModel
    Private m_Subject_SubjectLK As LKSubjectViewModel

#Region "Model Properties"
    ''' <summary>
    ''' Typed view of the base class's ParentListCollection. DirectCast passes Nothing through for
    ''' an item built without a collection, and it throws InvalidCastException if the base field
    ''' holds a different collection type. Callers such as RootViewModel, ExamSessionLK and
    ''' SubjectLK test it for Nothing, but the property setters and the constructor use it only when
    ''' Attached or Attach is True.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As ExamSessionSubjectViewModelCollection
        Get

            Return DirectCast(ParentListCollection, ExamSessionSubjectViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base ItemModel so callers get the concrete ExamSessionSubjectModel. Storage
    ''' stays in ItemModelBase, so base-class code and this property always see the same object. A
    ''' model of another type in ItemModelBase makes the getter throw on the DirectCast.
    ''' </summary>
    Public Shadows Property ItemModel() As ExamSessionSubjectModel
        Get
            Return DirectCast(ItemModelBase, ExamSessionSubjectModel)
        End Get
        Set(value As ExamSessionSubjectModel)
            ItemModelBase = value
        End Set
    End Property
#Region "ExamSession Property"
    ''' <summary>
    ''' The VSEditor attribute ties the property to table tblExamSessionSubject and column
    ''' ExamSession. The getter resolves the value in order: design mode first, then the loaded
    ''' ItemModel, then the LKExamSessionSubjectViewModel row, and finally the default.
    ''' </summary>
    <VSEditor("tblExamSessionSubject", "ExamSession")>
    Public Property ExamSession() As Guid
        Get
            ' Under Bootstrapper.IsDesignMode a fixed parsed value is returned before ItemModel or
            ' LKViewModel is touched, so designers can render the view without any loaded data.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' A loaded ItemModel takes precedence over LKViewModel, so after GetItemAsync has run,
            ' edits made through the setter are what the getter returns.
            If Me.ItemModel IsNot Nothing Then
                Return ItemModel.ExamSession

            ElseIf Me.LKExamSessionSubjectViewModel IsNot Nothing Then
                ' Before the full model is loaded, the value comes from the LK view model's
                ' "ExamSession" column. This lets EnsureItemLoadedAsync and GetItemAsync work from
                ' a row that only carries the keys.
                Return Me.LKExamSessionSubjectViewModel.GetValue(Of Guid)("ExamSession")
            End If

            ' With neither ItemModel nor LKViewModel set, Return Nothing yields the default Guid,
            ' because Guid is a value type.
            Return Nothing
        End Get
        Set(value As Guid)
            ' Without a loaded ItemModel the assignment is ignored. Nothing is stored and no flags
            ' change, so callers must load the item before editing it.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ExamSession
                ' Change notifications fire only when ChangePropertyValue reports a change.
                ' ExamSession_ExamSessionLK is raised as well, so bindings to the linked
                ' exam-session fields refresh when the key moves.
                If ChangePropertyValue(ItemModel.ExamSession, value, "ExamSession") Then
                    Me.RaisePropertyChanged("ExamSession")
                    Me.RaisePropertyChanged("ExamSession_ExamSessionLK")
                End If
                ' The modification bookkeeping below runs whether or not the value actually
                ' changed. Assigning the current value again still marks the model, the item and,
                ' when attached, the parent collection as modified.
                Me.ItemModel.MarkAsModified()
                ' Only attached items propagate the flag. A detached item never touches
                ' ParentCollection here, which avoids dereferencing Nothing.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' OldValue was captured before ChangePropertyValue ran, so PropertyModified
                ' receives the value as it was before this assignment.
                Me.PropertyModified("ExamSession", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label text resolution: when UserGetLabelDsc returns True, strLabelDsc as it stands after
    ''' that call is used. Otherwise XperiosLanguage supplies the string for the key, with the
    ''' English text as its fallback. Every _Label property in this class follows this pattern with
    ''' its own keys.
    ''' </summary>
    Public ReadOnly Property ExamSession_Label() As String
        Get
            Dim strLabelDsc As String = ""
            ' The key passed to UserGetLabelDsc is the property name, while the key passed to
            ' GetLanguageString can differ. In ExamSession_ExamSessionDsc_Label, for example, the
            ' hook key is "ExamSession_ExamSessionDsc" and the language key is "ExamSessionDsc".
            If Not UserGetLabelDsc("ExamSession", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The visibility rule has three branches. An explicit Hide or Show from
    ''' UserCodeCheckVisibility wins. For Notspecified, the ViewMode switch decides, and for this
    ''' field every view mode shows it.
    ''' </summary>
    Public ReadOnly Property ExamSession_Visible() As Boolean
        Get
            ' Any other value returned by UserCodeCheckVisibility matches none of the Case arms.
            ' Execution then leaves the getter without a Return, which in Visual Basic yields the
            ' Boolean default False.
            Select Case UserCodeCheckVisibility("ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The ViewMode switch has only a Case Else, so view mode makes no difference
                    ' to this key field. Compare the linked fields further down, which hide empty
                    ' values in Edit mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip resolution: a non-empty user-defined tooltip for "ExamSession" wins, and otherwise
    ''' the language string keyed "ExamSession_ToolTip" is used, with the English prompt as its
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property ExamSession_ToolTip() As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("ExamSession")
            ' The comparison with "" treats a Nothing returned by UserDefinedToolTip as empty,
            ' because Visual Basic string equality equates Nothing with "". Both cases fall
            ' through to the language string.
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("ExamSession_ToolTip", "Enter Exam Session")
            End If
            Return ToolTipDsc
        End Get
    End Property

#End Region ' ExamSession property


#Region "ExamSessionSubject Property"
    ''' <summary>
    ''' This Guid is the item's own key, as mapped by VSEditor to column ExamSessionSubject.
    ''' GetItemAsync() without an ID and UpdateLKDataAsync both read it to identify the record.
    ''' </summary>
    <VSEditor("tblExamSessionSubject", "ExamSessionSubject")>
    Public Property ExamSessionSubject() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Me.ItemModel IsNot Nothing Then
                Return ItemModel.ExamSessionSubject

            ElseIf Me.LKExamSessionSubjectViewModel IsNot Nothing Then
                ' The LK row is read by its "ID" column rather than "ExamSessionSubject". For an
                ' unloaded item, this value is what EnsureItemLoadedAsync passes on to
                ' GetItemAsync.
                Return Me.LKExamSessionSubjectViewModel.GetValue(Of Guid)("ID")
            End If

            Return Nothing
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ExamSessionSubject
                ' Unlike ExamSession and Subject, only the property itself is raised here, since
                ' no linked-record properties hang off this key.
                If ChangePropertyValue(ItemModel.ExamSessionSubject, value, "ExamSessionSubject") Then
                    Me.RaisePropertyChanged("ExamSessionSubject")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ExamSessionSubject", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label comes from the hook keyed "ExamSessionSubject", or else from the language string
    ''' with "Exam Session Subject" as the fallback text.
    ''' </summary>
    Public ReadOnly Property ExamSessionSubject_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSessionSubject", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ExamSessionSubject", "Exam Session Subject")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same three-way visibility rule as ExamSession. With Notspecified, the key is shown in every
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property ExamSessionSubject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip keys follow the property name plus "_ToolTip". An empty or Nothing user tooltip
    ''' falls back to the language string.
    ''' </summary>
    Public ReadOnly Property ExamSessionSubject_ToolTip() As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("ExamSessionSubject")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("ExamSessionSubject_ToolTip", "Enter Exam Session Subject")
            End If
            Return ToolTipDsc
        End Get
    End Property

#End Region ' ExamSessionSubject property


#Region "Subject Property"
    ''' <summary>
    ''' Mapped to column Subject. It resolves like ExamSession: design mode, then ItemModel, then
    ''' the LK row's "Subject" column, then the Guid default.
    ''' </summary>
    <VSEditor("tblExamSessionSubject", "Subject")>
    Public Property Subject() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Me.ItemModel IsNot Nothing Then
                Return ItemModel.Subject

            ElseIf Me.LKExamSessionSubjectViewModel IsNot Nothing Then
                ' Reads the "Subject" column of the LK row when no ItemModel is loaded yet.
                Return Me.LKExamSessionSubjectViewModel.GetValue(Of Guid)("Subject")
            End If

            Return Nothing
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Subject
                ' Subject_SubjectLK is raised as well, so the Subject_* read-only properties,
                ' which read through that link, refresh in bound views.
                If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
                    Me.RaisePropertyChanged("Subject")
                    Me.RaisePropertyChanged("Subject_SubjectLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Subject", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The language key "Subject" and the fallback text "Subject" match those used by
    ''' Subject_SubjectDsc_Label's fallback, so both labels read the same unless a hook overrides
    ''' one of them.
    ''' </summary>
    Public ReadOnly Property Subject_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Subject", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The shared visibility pattern applies. An unexpected hook result falls through to False.
    ''' </summary>
    Public ReadOnly Property Subject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip uses key "Subject_ToolTip" with the fallback "Enter Subject".
    ''' </summary>
    Public ReadOnly Property Subject_ToolTip() As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("Subject")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            End If
            Return ToolTipDsc
        End Get
    End Property

#End Region ' Subject property

#End Region ' Model Properties

#Region "LK Properties and References"
    ''' <summary>
    ''' Typed view of the base LKViewModel. CType keeps Nothing as Nothing, but an LK view model of
    ''' another type throws InvalidCastException. The key getters above check this for Nothing
    ''' before calling GetValue.
    ''' </summary>
    Public ReadOnly Property LKExamSessionSubjectViewModel() As LKExamSessionSubjectViewModel
        Get
            Return CType(Me.LKViewModel, LKExamSessionSubjectViewModel)
        End Get
    End Property

    ''' <summary>
    ''' A detached item has no root and returns Nothing. An attached item defers to the root held by
    ''' its ParentCollection.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds the item around an existing model and an optional LK row. ItemModel may be Nothing,
    ''' in which case the key getters fall back to LKViewModel until GetItemAsync loads a model.
    ''' Passing Attach as True requires a non-Nothing ParentCollection, because the item is then
    ''' added to ParentCollection.VmList.
    ''' </summary>
    Public Sub New(ParentCollection As ExamSessionSubjectViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        ' ParentListCollection is stored first because the ParentCollection property, used further
        ' down when Attach is set, reads it.
        Me.ParentListCollection = ParentCollection
        ' The parent view model comes from the collection when there is one. Otherwise it stays
        ' Nothing.
        Me.ParentViewModel = If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel)
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach

        ' MyBase is used explicitly to set the base class's ComplexViewModel flag from the
        ' constructor argument.
        MyBase.ComplexViewModel = ComplexViewModel

        ' Only attached items join the collection's VmList. A detached item can still be used
        ' alone, for example to load and save a single record, but it never marks a collection as
        ' modified.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        ' ItemTypeDsc is set before InitialiseViewModel so the initialisation can see it.
        Me.ItemTypeDsc = "ExamSessionSubjects"
        ' InitialiseViewModel runs last, after the collection, parent, model, LK row and flags are
        ' all in place.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Replaces LKViewModel with a fresh LKExamSessionSubjectViewModel wrapping a new, empty
    ''' LKExamSessionSubjectModel, so the LKExamSessionSubjectViewModel cast afterwards returns a
    ''' non-Nothing object.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Me.LKViewModel = New LKExamSessionSubjectViewModel With {.LKExamSessionSubjectModel = New LKExamSessionSubjectModel}
    End Sub


    ''' <summary>
    ''' Items in a collection share the collection's ExamSessionLK list. Only an item without a
    ''' ParentCollection uses its own m_ExamSessionLK, which LoadLookupsAsync fills.
    ''' </summary>
    Public Property ExamSessionLK() As List(Of LKExamSessionViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.ExamSessionLK
            End If

            Return m_ExamSessionLK
        End Get
        Set(value As List(Of LKExamSessionViewModel))
            ' The setter always writes m_ExamSessionLK, even for an item that has a
            ' ParentCollection, whose getter then keeps returning the collection's list. A change
            ' raises "ExamSession" rather than "ExamSessionLK".
            If Me.ChangePropertyValue(m_ExamSessionLK, value, "") Then
                Me.RaisePropertyChanged("ExamSession")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Backing list for ExamSessionLK when the item stands alone. It stays Nothing until
    ''' LoadLookupsAsync or a caller sets it.
    ''' </summary>
    Private m_ExamSessionLK As List(Of LKExamSessionViewModel)

    ''' <summary>
    ''' The list offered for the ExamSession choice is resolved in order. A non-Nothing result of
    ''' GetAvailableLK is copied into a new list by ToList. Failing that, ExamSessionLK is passed
    ''' through FilterLookup with the "ExamSession" key. If both are Nothing, the result is Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableExamSessionLK() As List(Of LKExamSessionViewModel)
        Get
            ' GetAvailableLK takes precedence over the ExamSessionLK list, so a non-Nothing result
            ' from it bypasses FilterLookup entirely.
            Dim result = GetAvailableLK(Of LKExamSessionViewModel)()
            If result IsNot Nothing Then
                Return result.ToList
            ElseIf ExamSessionLK IsNot Nothing Then
                ' After a failed lookup call, LoadLookupsAsync stores an empty list rather than
                ' Nothing. This branch is therefore taken and filters an empty list instead of
                ' returning Nothing.
                Return Me.FilterLookup(Of LKExamSessionViewModel)("ExamSession", ExamSessionLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Mirrors ExamSessionLK for subjects. The collection's SubjectLK is used when there is a
    ''' ParentCollection, and m_SubjectLK is used otherwise.
    ''' </summary>
    Public Property SubjectLK() As List(Of LKSubjectViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.SubjectLK
            End If

            Return m_SubjectLK
        End Get
        Set(value As List(Of LKSubjectViewModel))
            If Me.ChangePropertyValue(m_SubjectLK, value, "") Then
                Me.RaisePropertyChanged("Subject")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Backing list for SubjectLK on a standalone item, filled by LoadLookupsAsync.
    ''' </summary>
    Private m_SubjectLK As List(Of LKSubjectViewModel)

    ''' <summary>
    ''' Same resolution as AvailableExamSessionLK: GetAvailableLK, then FilterLookup over SubjectLK
    ''' with key "Subject", then Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableSubjectLK() As List(Of LKSubjectViewModel)
        Get
            Dim result = GetAvailableLK(Of LKSubjectViewModel)()
            If result IsNot Nothing Then
                Return result.ToList
            ElseIf SubjectLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#Region "ExamSession_ExamSessionDsc property"
    ''' <summary>
    ''' Read-only pass-through to the ExamSessionDsc field of the linked exam-session record, mapped
    ''' by VSEditor to tblExamSession with a maximum length of 100. No setter exists, so this class
    ''' never edits the linked record.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)>
    Public ReadOnly Property ExamSession_ExamSessionDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ExamSessionDsc Value)"
            ' With no linked record resolved, the result is Nothing rather than an exception.
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.ExamSessionDsc
        End Get
    End Property
    Public ReadOnly Property ExamSession_ExamSessionDsc_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_ExamSessionDsc", strLabelDsc) Then
                ' The language key is "ExamSessionDsc" and the fallback text is "Exam Session",
                ' which is the same text ExamSession_Label falls back to.
                strLabelDsc = XperiosLanguage.GetLanguageString("ExamSessionDsc", "Exam Session")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' With Notspecified and ViewMode Edit, the field is hidden when it is empty. In any other view
    ''' mode it is shown.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            ' Because Nothing = "" is True in Visual Basic, a missing linked
                            ' record hides this field in Edit mode. With no link,
                            ' ExamSession_ExamSessionDsc returns Nothing, the test is True, and
                            ' the getter returns False.
                            If ExamSession_ExamSessionDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_ExamSessionDsc property
#Region "ExamSession_ExamSessionCode property"
    ''' <summary>
    ''' Read-only pass-through to ExamSessionCode on the linked record, with a maximum length of 30.
    ''' Its visibility follows the same empty-in-Edit rule as ExamSessionDsc.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionCode", MaxLength:=30)>
    Public ReadOnly Property ExamSession_ExamSessionCode() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ExamSessionCode Value)"
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.ExamSessionCode
        End Get
    End Property
    Public ReadOnly Property ExamSession_ExamSessionCode_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_ExamSessionCode", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ExamSessionCode", "Exam Session Code")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamSessionCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            If ExamSession_ExamSessionCode = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_ExamSessionCode property
#Region "ExamSession_ServiceType property"

    ''' <summary>
    ''' Guid fields of the linked record, such as ServiceType, are never hidden by view mode. Only
    ''' the hook can hide them.
    ''' </summary>
    <VSEditor("tblExamSession", "ServiceType")>
    Public ReadOnly Property ExamSession_ServiceType() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' For a Guid property, Return Nothing produces the Guid default, so a missing link and
            ' an unset ServiceType look the same to callers.
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.ServiceType
        End Get
    End Property
    Public ReadOnly Property ExamSession_ServiceType_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_ServiceType", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_ServiceType property
#Region "ExamSession_StartDate property"
    ''' <summary>
    ''' Pass-through for the linked StartDate. Dates without a link come back as the DateTime
    ''' default.
    ''' </summary>
    <VSEditor("tblExamSession", "StartDate")>
    Public ReadOnly Property ExamSession_StartDate() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Return Nothing in a DateTime property yields Date.MinValue. The Edit-mode visibility
            ' test below relies on that value to detect a missing link.
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.StartDate
        End Get
    End Property

    ''' <summary>
    ''' A formatting hook wins when UserGetFormattedValue returns True. Otherwise the date is
    ''' formatted as a two-digit day, the abbreviated month name and a two-digit year.
    ''' </summary>
    Public ReadOnly Property ExamSession_StartDate_Formatted() As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("ExamSession_StartDate", strFormatted) Then
                ' The format uses CurrentUICulture rather than CurrentCulture, so the month
                ' abbreviation follows the UI language. With no linked record, Date.MinValue
                ' formats as "01-Jan-01" under an English UI culture.
                strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSession_StartDate)

            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property ExamSession_StartDate_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_StartDate", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            ' In Edit mode a StartDate equal to Date.MinValue, which is also the
                            ' value when no record is linked, hides the field.
                            If ExamSession_StartDate = Date.MinValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_StartDate property
#Region "ExamSession_EndDate property"
    <VSEditor("tblExamSession", "EndDate")>
    Public ReadOnly Property ExamSession_EndDate() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.EndDate
        End Get
    End Property

    ''' <summary>
    ''' Formatting follows ExamSession_StartDate_Formatted: the hook first, then "dd-MMM-yy" in the
    ''' UI culture.
    ''' </summary>
    Public ReadOnly Property ExamSession_EndDate_Formatted() As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("ExamSession_EndDate", strFormatted) Then
                strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSession_EndDate)

            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property ExamSession_EndDate_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_EndDate", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_EndDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            ' The Date.MinValue test hides an EndDate that is unset or unlinked
                            ' while editing.
                            If ExamSession_EndDate = Date.MinValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_EndDate property
#Region "ExamSession_AcademicYear property"
    ''' <summary>
    ''' The AcademicYear Guid of the linked record, returned as the Guid default when there is no
    ''' link. Notspecified shows it in all view modes.
    ''' </summary>
    <VSEditor("tblExamSession", "AcademicYear")>
    Public ReadOnly Property ExamSession_AcademicYear() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.AcademicYear
        End Get
    End Property
    Public ReadOnly Property ExamSession_AcademicYear_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_AcademicYear", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_AcademicYear property
#Region "ExamSession_FullDsc property"
    ''' <summary>
    ''' Long text field of the linked record, with VSEditor MaxLength 10000.
    ''' </summary>
    <VSEditor("tblExamSession", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_FullDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FullDsc Value)"
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.FullDsc
        End Get
    End Property
    Public ReadOnly Property ExamSession_FullDsc_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_FullDsc", strLabelDsc) Then
                ' The language key is "FullDsc" and the fallback label text is "Full".
                strLabelDsc = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_FullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            ' An empty or Nothing value hides the field in Edit mode.
                            If ExamSession_FullDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_FullDsc property
#Region "ExamSession_Audience property"
    ''' <summary>
    ''' The linked record's Audience text. Like the other string fields, it is hidden in Edit mode
    ''' when empty or unlinked.
    ''' </summary>
    <VSEditor("tblExamSession", "Audience", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_Audience() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Audience Value)"
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.Audience
        End Get
    End Property
    Public ReadOnly Property ExamSession_Audience_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_Audience", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_Audience_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            If ExamSession_Audience = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_Audience property
#Region "ExamSession_ActivitySection property"
    ''' <summary>
    ''' Nullable Guid, unlike ServiceType. Return Nothing therefore yields a null value rather than
    ''' the Guid default, and the Edit-mode check tests Is Nothing.
    ''' </summary>
    <VSEditor("tblExamSession", "ActivitySection")>
    Public ReadOnly Property ExamSession_ActivitySection() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Because the property is Guid?, Return Nothing here produces a value with no Guid,
            ' which the visibility rule below detects.
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.ActivitySection
        End Get
    End Property
    Public ReadOnly Property ExamSession_ActivitySection_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_ActivitySection", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_ActivitySection_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            ' In Edit mode, a null ActivitySection hides the field. This covers
                            ' both an unlinked item and a linked record whose ActivitySection is
                            ' null.
                            If ExamSession_ActivitySection Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_ActivitySection property
#Region "ExamSession_ActivityLevel property"
    ''' <summary>
    ''' The same nullable pattern as ActivitySection, applied to the ActivityLevel of the linked
    ''' record.
    ''' </summary>
    <VSEditor("tblExamSession", "ActivityLevel")>
    Public ReadOnly Property ExamSession_ActivityLevel() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.ActivityLevel
        End Get
    End Property
    Public ReadOnly Property ExamSession_ActivityLevel_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_ActivityLevel", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_ActivityLevel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            If ExamSession_ActivityLevel Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_ActivityLevel property
#Region "ExamSession_MinimumRequirements property"
    ''' <summary>
    ''' MinimumRequirements text from the linked record, hidden while editing when empty.
    ''' </summary>
    <VSEditor("tblExamSession", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_MinimumRequirements() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MinimumRequirements Value)"
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.MinimumRequirements
        End Get
    End Property
    Public ReadOnly Property ExamSession_MinimumRequirements_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_MinimumRequirements", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_MinimumRequirements_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            If ExamSession_MinimumRequirements = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_MinimumRequirements property
#Region "ExamSession_Instructions property"
    ''' <summary>
    ''' Instructions text from the linked record, with the same empty-in-Edit visibility rule.
    ''' </summary>
    <VSEditor("tblExamSession", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_Instructions() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Instructions Value)"
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.Instructions
        End Get
    End Property
    Public ReadOnly Property ExamSession_Instructions_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_Instructions", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_Instructions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            If ExamSession_Instructions = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_Instructions property
#Region "ExamSession_LedgerCode property"

    ''' <summary>
    ''' A non-nullable Guid from the linked record. With Notspecified it is shown in every view
    ''' mode.
    ''' </summary>
    <VSEditor("tblExamSession", "LedgerCode")>
    Public ReadOnly Property ExamSession_LedgerCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.LedgerCode
        End Get
    End Property
    Public ReadOnly Property ExamSession_LedgerCode_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_LedgerCode", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_LedgerCode property
#Region "ExamSession_ExamSessionStatus property"
    ''' <summary>
    ''' A one-character status code (VSEditor MaxLength 1) read from the linked record.
    ''' ExamSession_ExamSessionStatus_Formatted turns it into display text.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionStatus", MaxLength:=1)>
    Public ReadOnly Property ExamSession_ExamSessionStatus() As String
        Get
            ' In design mode the fixed code "L" is returned, so the Formatted property shows
            ' "Live" in the designer.
            If Bootstrapper.IsDesignMode Then Return "L"
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.ExamSessionStatus
        End Get
    End Property

    ''' <summary>
    ''' Maps the stored status code to display text. A non-empty hook result wins. Otherwise the
    ''' code is matched against "L" and "P", and anything else, including Nothing, gives "".
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Formatted() As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("ExamSession_ExamSessionStatus", strFormatted) Then

                ' A status of Nothing, which is also the result when no record is linked, returns
                ' "" before the Select Case.
                If Me.ExamSession_ExamSessionStatus Is Nothing Then Return ""
                ' The texts "Live" and "Pending" are returned as literals and do not pass through
                ' XperiosLanguage, unlike the labels.
                Select Case Me.ExamSession_ExamSessionStatus
                    Case "L"
                        Return "Live"
                    Case "P"
                        Return "Pending"
                End Select
                ' Any status code other than "L" or "P" formats as an empty string.
                Return ""
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property ExamSession_ExamSessionStatus_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_ExamSessionStatus", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ExamSessionStatus", "Exam Session Status")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' The same rule as the other string fields: in Edit mode, an empty or Nothing status hides the
    ''' field. The final Return False covers hook results that match no Case arm.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            ' Comparing Nothing with "" is True in Visual Basic, so an unlinked
                            ' record hides the status while editing.
                            If Me.ExamSession_ExamSessionStatus = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' This explicit Return False gives the same result that the other _Visible getters
            ' reach implicitly.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Live" option for the status. It consults only the hook keyed
    ''' "ExamSession_ExamSessionStatus_Live", ignores view mode, and is shown when the hook returns
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Live_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus_Live")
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
    ''' Same rule for the "Pending" option, using hook key "ExamSession_ExamSessionStatus_Pending".
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Pending_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus_Pending")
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
#End Region ' ExamSession_ExamSessionStatus property
#Region "ExamSession_ExamBoard property"
    ''' <summary>
    ''' The ExamBoard Guid of the linked record. It is never hidden by view mode.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamBoard")>
    Public ReadOnly Property ExamSession_ExamBoard() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.ExamBoard
        End Get
    End Property
    Public ReadOnly Property ExamSession_ExamBoard_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_ExamBoard", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamBoard_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_ExamBoard property
#Region "ExamSession_VATCode property"

    <VSEditor("tblExamSession", "VATCode")>
    Public ReadOnly Property ExamSession_VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.VATCode
        End Get
    End Property
    Public ReadOnly Property ExamSession_VATCode_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_VATCode", strLabelDsc) Then
                ' The language key and the fallback text are both "VATCode", without a space,
                ' unlike the other fallbacks.
                strLabelDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_VATCode property
#Region "ExamSession_AdditionalInformationForm property"
    ''' <summary>
    ''' A nullable Guid. A null value hides the field in Edit mode.
    ''' </summary>
    <VSEditor("tblExamSession", "AdditionalInformationForm")>
    Public ReadOnly Property ExamSession_AdditionalInformationForm() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.AdditionalInformationForm
        End Get
    End Property
    Public ReadOnly Property ExamSession_AdditionalInformationForm_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_AdditionalInformationForm", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_AdditionalInformationForm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            If ExamSession_AdditionalInformationForm Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_AdditionalInformationForm property
#Region "ExamSession_OpenDate property"
    ''' <summary>
    ''' The OpenDate of the linked record, using the same DateTime defaulting and "dd-MMM-yy"
    ''' formatting as StartDate.
    ''' </summary>
    <VSEditor("tblExamSession", "OpenDate")>
    Public ReadOnly Property ExamSession_OpenDate() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.OpenDate
        End Get
    End Property

    Public ReadOnly Property ExamSession_OpenDate_Formatted() As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("ExamSession_OpenDate", strFormatted) Then
                ' The UI culture controls the month abbreviation, so the same date can render
                ' differently per user language.
                strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSession_OpenDate)

            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property ExamSession_OpenDate_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_OpenDate", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_OpenDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_OpenDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            ' Date.MinValue, which is an unset date or an unlinked record, hides
                            ' OpenDate in Edit mode.
                            If ExamSession_OpenDate = Date.MinValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_OpenDate property
#Region "ExamSession_CloseDate property"
    ''' <summary>
    ''' The CloseDate of the linked record. Formatting and visibility mirror OpenDate.
    ''' </summary>
    <VSEditor("tblExamSession", "CloseDate")>
    Public ReadOnly Property ExamSession_CloseDate() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.CloseDate
        End Get
    End Property

    Public ReadOnly Property ExamSession_CloseDate_Formatted() As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("ExamSession_CloseDate", strFormatted) Then
                strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSession_CloseDate)

            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property ExamSession_CloseDate_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_CloseDate", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_CloseDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            ' The same Date.MinValue test as OpenDate, applied to CloseDate while
                            ' editing.
                            If ExamSession_CloseDate = Date.MinValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_CloseDate property
#Region "ExamSession_RequestSubject property"
    ''' <summary>
    ''' The Boolean flags of the linked record return False both in design mode and when no record
    ''' is linked, so False cannot tell an unlinked item from a cleared flag.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestSubject")>
    Public ReadOnly Property ExamSession_RequestSubject() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return False
            Return Me.ExamSession_ExamSessionLK.RequestSubject
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestSubject_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestSubject", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("RequestSubject", "Request Subject")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no Edit-mode rule, since False is a meaningful value to display. Only
    ''' the hook can hide them.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestSubject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_RequestSubject property
#Region "ExamSession_RequestGrade property"
    ''' <summary>
    ''' RequestGrade follows the same Boolean pattern as RequestSubject.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestGrade")>
    Public ReadOnly Property ExamSession_RequestGrade() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return False
            Return Me.ExamSession_ExamSessionLK.RequestGrade
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestGrade_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestGrade", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("RequestGrade", "Request Grade")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestGrade_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_RequestGrade property
#Region "ExamSession_RequestTimeSlot property"
    ''' <summary>
    ''' RequestTimeSlot follows the same Boolean pattern. Without a link the result is False.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTimeSlot")>
    Public ReadOnly Property ExamSession_RequestTimeSlot() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return False
            Return Me.ExamSession_ExamSessionLK.RequestTimeSlot
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestTimeSlot_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestTimeSlot", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("RequestTimeSlot", "Request Time Slot")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestTimeSlot_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_RequestTimeSlot property
#Region "ExamSession_RequestUnavailableDates property"
    ''' <summary>
    ''' RequestUnavailableDates follows the same Boolean pattern.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestUnavailableDates")>
    Public ReadOnly Property ExamSession_RequestUnavailableDates() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return False
            Return Me.ExamSession_ExamSessionLK.RequestUnavailableDates
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestUnavailableDates_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestUnavailableDates", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("RequestUnavailableDates", "Request Unavailable Dates")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestUnavailableDates_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestUnavailableDates")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_RequestUnavailableDates property
#Region "ExamSession_RequestTeacherPermission property"
    ''' <summary>
    ''' RequestTeacherPermission follows the same Boolean pattern. Its related text is in
    ''' ExamSession_RequestTeacherText.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTeacherPermission")>
    Public ReadOnly Property ExamSession_RequestTeacherPermission() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return False
            Return Me.ExamSession_ExamSessionLK.RequestTeacherPermission
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestTeacherPermission_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestTeacherPermission", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("RequestTeacherPermission", "Request Teacher Permission")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestTeacherPermission_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestTeacherPermission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_RequestTeacherPermission property
#Region "ExamSession_RequestPrerequisite property"
    ''' <summary>
    ''' RequestPrerequisite follows the same Boolean pattern. ExamSession_PrerequisiteQuestion holds
    ''' the related text.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestPrerequisite")>
    Public ReadOnly Property ExamSession_RequestPrerequisite() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return False
            Return Me.ExamSession_ExamSessionLK.RequestPrerequisite
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestPrerequisite_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestPrerequisite", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("RequestPrerequisite", "Request Prerequisite")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestPrerequisite_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestPrerequisite")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_RequestPrerequisite property
#Region "ExamSession_PrerequisiteQuestion property"
    ''' <summary>
    ''' The PrerequisiteQuestion text of the linked record, with VSEditor MaxLength 1000. It is
    ''' hidden when empty while editing.
    ''' </summary>
    <VSEditor("tblExamSession", "PrerequisiteQuestion", MaxLength:=1000)>
    Public ReadOnly Property ExamSession_PrerequisiteQuestion() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PrerequisiteQuestion Value)"
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.PrerequisiteQuestion
        End Get
    End Property
    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_PrerequisiteQuestion", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("PrerequisiteQuestion", "Prerequisite Question")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_PrerequisiteQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            If ExamSession_PrerequisiteQuestion = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_PrerequisiteQuestion property
#Region "ExamSession_RequestPrerequisiteDate property"
    ''' <summary>
    ''' RequestPrerequisiteDate follows the same Boolean pattern as the other Request flags.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestPrerequisiteDate")>
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return False
            Return Me.ExamSession_ExamSessionLK.RequestPrerequisiteDate
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestPrerequisiteDate", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("RequestPrerequisiteDate", "Request Prerequisite Date")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestPrerequisiteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_RequestPrerequisiteDate property
#Region "ExamSession_ImageExists property"
    ''' <summary>
    ''' The ImageExists flag is read from the linked record. It is False when there is no link.
    ''' </summary>
    <VSEditor("tblExamSession", "ImageExists")>
    Public ReadOnly Property ExamSession_ImageExists() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return False
            Return Me.ExamSession_ExamSessionLK.ImageExists
        End Get
    End Property
    Public ReadOnly Property ExamSession_ImageExists_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_ImageExists", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_ImageExists_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_ImageExists property
#Region "ExamSession_Tags property"
    ''' <summary>
    ''' The Tags text of the linked record, with MaxLength 4000. It is hidden in Edit mode when
    ''' empty.
    ''' </summary>
    <VSEditor("tblExamSession", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ExamSession_Tags() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.Tags
        End Get
    End Property
    Public ReadOnly Property ExamSession_Tags_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_Tags", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            If ExamSession_Tags = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_Tags property
#Region "ExamSession_RequestTeacherText property"
    ''' <summary>
    ''' The RequestTeacherText of the linked record, with MaxLength 1000 and the same empty-in-Edit
    ''' rule.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTeacherText", MaxLength:=1000)>
    Public ReadOnly Property ExamSession_RequestTeacherText() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RequestTeacherText Value)"
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.RequestTeacherText
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestTeacherText_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestTeacherText", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("RequestTeacherText", "Request Teacher Text")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestTeacherText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestTeacherText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            If ExamSession_RequestTeacherText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_RequestTeacherText property
#Region "ExamSession_CertificateOffered property"
    ''' <summary>
    ''' The CertificateOffered flag. It pairs with ExamSession_CertificateCost below.
    ''' </summary>
    <VSEditor("tblExamSession", "CertificateOffered")>
    Public ReadOnly Property ExamSession_CertificateOffered() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return False
            Return Me.ExamSession_ExamSessionLK.CertificateOffered
        End Get
    End Property
    Public ReadOnly Property ExamSession_CertificateOffered_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_CertificateOffered", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("CertificateOffered", "Certificate Offered")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_CertificateOffered_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_CertificateOffered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_CertificateOffered property
#Region "ExamSession_CertificateCost property"
    ''' <summary>
    ''' A Decimal cost read from the linked record. It feeds both the currency-formatted text and
    ''' the zero test in the visibility rule.
    ''' </summary>
    <VSEditor("tblExamSession", "CertificateCost")>
    Public ReadOnly Property ExamSession_CertificateCost() As Decimal
        Get
            ' The design-mode value is 1 rather than 0, so the field stays visible in a designer
            ' showing Edit mode.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Return Nothing in a Decimal property yields 0, so an unlinked item reports a cost of
            ' 0.
            If Me.ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return Me.ExamSession_ExamSessionLK.CertificateCost
        End Get
    End Property

    Public ReadOnly Property ExamSession_CertificateCost_Formatted() As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("ExamSession_CertificateCost", strFormatted) Then
                ' String.Format without a provider uses CurrentCulture, not the CurrentUICulture
                ' used for the dates. The currency symbol and separators therefore follow the
                ' regional setting.
                strFormatted = String.Format("{0:c}", Me.ExamSession_CertificateCost)

            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property ExamSession_CertificateCost_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_CertificateCost", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("CertificateCost", "Certificate Cost")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_CertificateCost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_CertificateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            ' In Edit mode a cost of exactly 0, whether unlinked or a real zero,
                            ' hides the field.
                            If ExamSession_CertificateCost = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_CertificateCost property
#Region "ExamSession_Archive property"
    ''' <summary>
    ''' The region exposes only label and visibility members for Archive. The language key "Archive"
    ''' is shared with Subject_Archive_Label, while the hook keys differ per field.
    ''' </summary>
    Public ReadOnly Property ExamSession_Archive_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExamSession_Archive", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strLabelDsc
        End Get
    End Property


    Public ReadOnly Property ExamSession_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' ExamSession_Archive property
#Region "Subject_SubjectDsc property"
    ''' <summary>
    ''' Pass-through to the SubjectDsc of the linked subject record, read via Subject_SubjectLK,
    ''' with VSEditor MaxLength 30. It is Nothing when no subject record is linked.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property Subject_SubjectDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubjectDsc Value)"
            If Me.Subject_SubjectLK Is Nothing Then Return Nothing
            Return Me.Subject_SubjectLK.SubjectDsc
        End Get
    End Property
    Public ReadOnly Property Subject_SubjectDsc_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Subject_SubjectDsc", strLabelDsc) Then
                ' The language key is "SubjectDsc" with the fallback text "Subject".
                strLabelDsc = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property Subject_SubjectDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            ' As with the exam-session strings, an unlinked subject gives Nothing,
                            ' which equals "" and hides the field in Edit mode.
                            If Subject_SubjectDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' Subject_SubjectDsc property
#Region "Subject_ResourceGroup property"
    ''' <summary>
    ''' The nullable ResourceGroup Guid of the linked subject. It is null when unlinked and hidden
    ''' in Edit mode when null.
    ''' </summary>
    <VSEditor("tblSubject", "ResourceGroup")>
    Public ReadOnly Property Subject_ResourceGroup() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.Subject_SubjectLK Is Nothing Then Return Nothing
            Return Me.Subject_SubjectLK.ResourceGroup
        End Get
    End Property
    Public ReadOnly Property Subject_ResourceGroup_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Subject_ResourceGroup", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property Subject_ResourceGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Edit
                            If Subject_ResourceGroup Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' Subject_ResourceGroup property
#Region "Subject_Archive property"
    ''' <summary>
    ''' Subject_Archive has label and visibility members only. It shares the "Archive" language key
    ''' with ExamSession_Archive_Label.
    ''' </summary>
    Public ReadOnly Property Subject_Archive_Label() As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("Subject_Archive", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strLabelDsc
        End Get
    End Property


    Public ReadOnly Property Subject_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region ' Subject_Archive property
#End Region

#Region "Proxy calls"

    ''' <summary>
    ''' Loads the full model only when ItemModel is still Nothing. An already loaded item returns a
    ''' fresh ServerReplyContext without any server call.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            ' With ItemModel Nothing, GetItemAsync() reads Me.ExamSessionSubject, which falls back
            ' to the LK row's "ID" column. The item therefore loads the record its LK row points
            ' at.
            Return Await GetItemAsync()
        End If

        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' The parameterless overload fetches the record named by the current ExamSessionSubject key
    ''' and forwards the dependants mask.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Outside design mode the key comes from ItemModel if loaded, otherwise from the LK row,
        ' otherwise the Guid default.
        Dim result As ServerReplyContext = Await GetItemAsync(Me.ExamSessionSubject, IncludeDependantsMask)

        Return result
    End Function

    ' Populate the ExamSession Subject model
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored on the instance before anything else, so UpdateRequiredAsync and the
        ' later hooks can read it.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync returns False, the method returns a new ServerReplyContext at
        ' once. No lookups are loaded, no hooks run and ItemModel is not touched.
        If Not Await Me.UpdateRequiredAsync Then
            Return New ServerReplyContext()
        End If

        ' Only a standalone item loads ExamSessionLK and SubjectLK itself. Items in a collection
        ' read the collection's lists through the LK getters.
        If Me.ParentCollection Is Nothing Then
            ' No parent collection
            Me.LookupsLoaded = Await LoadLookupsAsync()

        End If

        ' BeforeGetItem runs after any lookups are loaded and before the proxy call.
        BeforeGetItem()

        ' Fetch the data model for this view model
        Dim ExamSessionSubjectReply As ServerModelReplyContext(Of ExamSessionSubjectModel) = Await New ExamSessionSubjectProxy(Me.UseMaster, False).GetExamSessionSubjectModelAsync(ID)

        ' A failed reply skips everything below and is returned as is, with ItemModel and Modified
        ' unchanged.
        If ExamSessionSubjectReply.Success Then
            ' The proxy can report success with no model. The reply is turned into a failure here
            ' so that callers do not go on with a Nothing ItemModel.
            If ExamSessionSubjectReply.Model Is Nothing Then
                ' ExamSession Subject with ID %1 not found
                ExamSessionSubjectReply.ResultInformation = ""
                ExamSessionSubjectReply.Success = False
                ' The error text carries the requested ID, formatted into "ExamSessionSubject with
                ' ID {0} not found".
                ExamSessionSubjectReply.ErrorContext = New ErrorContext(String.Format("ExamSessionSubject with ID {0} not found", ID), "", "")
                Return ExamSessionSubjectReply.ToServerReplyContext
            End If

            ' Populate this view model with the returned data model
            Me.ItemModel = ExamSessionSubjectReply.Model

            ' Linked tables load after ItemModel is assigned, so they can use the new model's
            ' keys. In this class LoadLinkedTablesAsync returns a new reply without a server call.
            Dim LinkedTableResults = Await LoadLinkedTablesAsync()

            ' AfterGetItemAsync runs once the model and linked tables are in place.
            Dim FinalResults = Await AfterGetItemAsync()

            ' Modified is reset last, so any flags raised while loading or in the after-hook are
            ' cleared. The freshly loaded item counts as unchanged.
            Me.Modified = False

        End If

        ' The reply is converted to a plain ServerReplyContext. Its Success reflects the proxy
        ' call, or the not-found override set above.
        Return ExamSessionSubjectReply.ToServerReplyContext
    End Function


    ''' <summary>
    ''' Returns a new ServerReplyContext without any server call, wrapped by Task.FromResult.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Override of the base linked-table load. No linked tables are loaded for this item, and a new
    ''' reply is returned.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Saves in a chain where each step runs only if the previous reply succeeded:
    ''' BeforeUpdateUserCodeAsync, then the proxy update of ItemModel, then
    ''' AfterUpdateUserCodeAsync, and finally clearing Modified and syncing through
    ''' UpdateLKDataAsync. The reply returned is the one from the last step reached, so a failure
    ''' reports which stage stopped the save.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim ExamSessionSubjectReply As ServerReplyContext

        ' A failed before-update hook stops the save before any server call is made.
        ExamSessionSubjectReply = Await BeforeUpdateUserCodeAsync()

        If ExamSessionSubjectReply.Success Then
            ' One proxy instance serves both the update and the later sync in UpdateLKDataAsync,
            ' so both use the same UseMaster setting.
            Dim ExamSessionSubjectProxy As New ExamSessionSubjectProxy(Me.UseMaster, False)

            ' ItemModel is sent as is. It must not be Nothing here, since UpdateLKDataAsync later
            ' reads its state flags.
            ExamSessionSubjectReply = Await ExamSessionSubjectProxy.UpdateExamSessionSubjectModelAsync(Me.ItemModel)

            If ExamSessionSubjectReply.Success Then
                ' The after-update hook's reply replaces the server reply, so its Success decides
                ' whether Modified is cleared.
                ExamSessionSubjectReply = Await AfterUpdateUserCodeAsync()
                If ExamSessionSubjectReply.Success Then
                    ' Modified is cleared only after the server update and the after-hook have
                    ' both succeeded. On any failure the item stays marked as modified and can be
                    ' saved again.
                    Me.Modified = False

                    ' The sync runs after Modified is cleared. Its outcome is not part of the
                    ' returned reply.
                    Await UpdateLKDataAsync(ExamSessionSubjectProxy)

                End If
            End If
        End If

        ' Returns whichever reply ended the chain: the before-hook's, the server's or the
        ' after-hook's.
        Return ExamSessionSubjectReply
    End Function

    ''' <summary>
    ''' Pushes a reduced copy of the record, or a delete, through the proxy's ToSync calls according
    ''' to ItemModel's state. A model that was neither added, modified nor deleted sends nothing.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ExamSessionSubjectProxy As ExamSessionSubjectProxy) As Task
        ' WasAddedOrModified is checked before WasDeleted, so a model reporting both takes the
        ' update path.
        If Me.ItemModel.WasAddedOrModified Then
            ' Only the three keys are copied into a new ExamSessionSubjectModel, read through this
            ' class's getters. In design mode those getters return their fixed values instead.
            Dim LKExamSessionSubject As New ExamSessionSubjectModel With {
                .ExamSessionSubject = Me.ExamSessionSubject,
                .ExamSession = Me.ExamSession,
                .Subject = Me.Subject
            }

            ' update the LK
            Await ExamSessionSubjectProxy.UpdateExamSessionSubjectToSyncAsync(True, LKExamSessionSubject)
        ElseIf Me.ItemModel.WasDeleted Then
            ' The delete passes only the ExamSessionSubject key.
            Await ExamSessionSubjectProxy.DeleteExamSessionSubjectToSyncAsync(True, Me.ExamSessionSubject)
        End If
    End Function

    ''' <summary>
    ''' Fills ExamSessionLK and SubjectLK from the exam-session and subject lookup calls, once per
    ''' instance. LoadLookupsCompletedAsync runs on every call, whether or not anything loaded, and
    ''' the result is always True.
    ''' </summary>
    Public Overrides Overloads Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            ' The flag is set before the first Await. A second call made while the loads are still
            ' running sees True and skips them, so the lists are fetched at most once.
            Me.LookupsLoaded = True

            ' ConfigureAwait(False) lets the code after this await continue off the caller's
            ' synchronization context. The property sets and change notifications that follow may
            ' therefore run on a thread-pool thread.
            Dim LKReply = Await New ExamSessionProxy(Me.UseMaster, False).ExamSessionLookupAsync("").ConfigureAwait(False)

            Dim LKList As New List(Of LKExamSessionViewModel)

            ' Each LKExamSessionModel in the reply is wrapped in a new LKExamSessionViewModel, in
            ' the order the reply lists them.
            If LKReply.Success Then
                Dim LookupItem As LKExamSessionModel
                For Each LookupItem In LKReply.ModelList
                    LKList.Add(New LKExamSessionViewModel With {
                               .LKExamSessionModel = LookupItem})
                Next
                ' Assigning through the ExamSessionLK setter raises "ExamSession" on a change. For
                ' an item with a ParentCollection, the getter still returns the collection's list.
                ExamSessionLK = LKList
            Else
                ' A failed lookup leaves an empty list rather than Nothing, so
                ' AvailableExamSessionLK filters an empty list instead of returning Nothing.
                ExamSessionLK = New List(Of LKExamSessionViewModel)
            End If

            ' Raised explicitly so bindings to the filtered list and to ExamSession_DisplayName
            ' re-read after the list is replaced.
            RaisePropertyChanged("AvailableExamSessionLK")
            RaisePropertyChanged("ExamSession_DisplayName")

            ' The subject lookup runs only after the exam-session list is stored, since the two
            ' calls are awaited one after the other.
            Dim LKReply2 = Await New SubjectProxy(Me.UseMaster, False).SubjectLookupAsync("").ConfigureAwait(False)

            Dim LKList2 As New List(Of LKSubjectViewModel)

            If LKReply2.Success Then
                Dim LookupItem2 As LKSubjectModel
                For Each LookupItem2 In LKReply2.ModelList
                    LKList2.Add(New LKSubjectViewModel With {
                               .LKSubjectModel = LookupItem2})
                Next
                ' Stored through the SubjectLK setter, which raises "Subject" when the list
                ' reference changes.
                SubjectLK = LKList2
            Else
                ' As with exam sessions, a failed subject lookup yields an empty list, not
                ' Nothing.
                SubjectLK = New List(Of LKSubjectViewModel)
            End If

            ' Notifies bindings of the subject choice list and of Subject_DisplayName after the
            ' list changes.
            RaisePropertyChanged("AvailableSubjectLK")
            RaisePropertyChanged("Subject_DisplayName")
        End If

        ' Called even when LookupsLoaded was already True, so the completion hook also runs for
        ' repeat calls that loaded nothing.
        Await LoadLookupsCompletedAsync()

        ' The result is True in every path, including failed lookups. Callers such as GetItemAsync
        ' store it in LookupsLoaded.
        Return True

    End Function

#End Region

End Class
