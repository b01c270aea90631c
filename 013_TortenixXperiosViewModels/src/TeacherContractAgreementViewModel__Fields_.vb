' Exposes each column of a teacher contract agreement as a bindable property, with display helpers
' and values read from academic year and academic year term lookup entries. Field getters return a
' placeholder under IsDesignMode, otherwise the ItemModel value, otherwise the lookup view model's
' value. Setters act only while ItemModel is set: they write through ChangePropertyValue, mark the
' model, the item and (when attached) the parent collection as modified, and report the previous
' value to PropertyModified. Labels, tooltips, visibility and formatting ask a user-code hook
' first and then fall back to language strings, view-mode rules or a fixed date format.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TeacherContractAgreementViewModel
    Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' Typed view of the base ParentListCollection, and Nothing for a standalone item.
    ''' RootViewModel, the lookup list getters and GetItemAsync all branch on this, so an item built
    ''' without a collection loads its own lookups and has no root.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As TeacherContractAgreementViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over ItemModelBase, which the constructor fills from its ItemModel argument.
    ''' While it is Nothing the field getters fall back to the lookup view model and every field
    ''' setter does nothing at all, not even raising notifications.
    ''' </summary>
    Public Shadows Property ItemModel As TeacherContractAgreementModel
        Get
            Return ItemModelBase
        End Get
        Set(value As TeacherContractAgreementModel)
            ItemModelBase = value
        End Set
    End Property


#Region "AcademicYear Fields (Guid)(PK)"

    ''' <summary>
    ''' Getter order matters. IsDesignMode is tested first so a designer never reads ItemModel; then
    ''' the loaded model is used; then the lookup view model is asked for the value stored under the
    ''' field name. The null-conditional call means a missing lookup view model does not throw at
    ''' that step.
    ''' </summary>
    <VSEditor("tblTeacherContractAgreement", "AcademicYear")>
    Public Property AcademicYear As Guid
        Get
            If (IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If (ItemModel IsNot Nothing) Then
                Return ItemModel.AcademicYear
            End If
            Return LKTeacherContractAgreementViewModel?.GetValue(Of Guid)(nameOf(ItemModel.AcademicYear))
        End Get
        Set(value As Guid)
            Dim vValue As Guid
            If (ItemModel IsNot Nothing) Then
                vValue = ItemModel.AcademicYear
                ' Notifications for the field and its lookup entry are raised only when
                ' ChangePropertyValue reports a change. The lines after this block run on every
                ' assignment, so setting the same value again still marks the model, the item and
                ' the collection as modified and calls PropertyModified.
                If (ChangePropertyValue(ItemModel.AcademicYear, value, nameOf(AcademicYear))) Then
                    RaisePropertyChanged(nameOf(AcademicYear))
                    RaisePropertyChanged(nameOf(AcademicYear_AcademicYearLK))
                End If
                ItemModel.MarkAsModified()
                ' The constructor dereferences ParentCollection when Attach is True, so an item
                ' constructed as attached has a collection to flag here.
                If (Attached) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' vValue was read before the assignment, so PropertyModified receives the old
                ' value. For example, changing the year from A to B passes A here while ItemModel
                ' already holds B.
                PropertyModified(nameOf(AcademicYear), vValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A label supplied by UserGetLabelDsc wins; whatever the hook left in sLbl is returned.
    ''' Otherwise the language lookup runs with the field name as key and the English text as
    ''' fallback. Every _Label property in this class follows this two-step rule and differs only in
    ''' key and fallback text.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYear), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString(nameOf(AcademicYear), "Academic Year")
            End If
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' Visibility rule shared by the _Visible properties. A Hide or Show answer from
    ''' UserCodeCheckVisibility is final, Notspecified defers to ViewMode, and any other answer
    ''' hides the field. Here the ViewMode branch has only Case Else, so with no user rule the field
    ''' shows in every mode.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYear))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A tooltip from UserDefinedToolTip is used unless it is empty. A Nothing string also compares
    ''' equal to "" in VB and so falls back as well. The fallback key is the field name plus
    ''' _ToolTip, for example AcademicYear_ToolTip.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim sToolTip = UserDefinedToolTip(nameOf(AcademicYear))
            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(nameOf(AcademicYear) & "_ToolTip", "Enter Academic Year")
            End If
            Return sToolTip
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Fields (NullableGuid)"

    ''' <summary>
    ''' Nullable foreign key: a model with no term gives Nothing rather than a Guid. The setter also
    ''' raises AcademicYearTerm_Visible, because that property hides the field in single-item view
    ''' exactly when this value is Nothing.
    ''' </summary>
    <VSEditor("tblTeacherContractAgreement", "AcademicYearTerm")>
    Public Property AcademicYearTerm As Guid?
        Get
            If (IsDesignMode) Then
                Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            If (ItemModel IsNot Nothing) Then
                If (ItemModel.AcademicYearTerm IsNot Nothing) Then
                    Return ItemModel.AcademicYearTerm
                End If
                Return Nothing
            End If
            ' With no model loaded, the lookup view model is asked for a nullable Guid stored
            ' under the same field name.
            Return LKTeacherContractAgreementViewModel?.GetValue(Of Guid?)(nameOf(ItemModel.AcademicYearTerm))
        End Get
        Set(value As Guid?)
            Dim vValue As Guid?
            If (ItemModel IsNot Nothing) Then
                vValue = ItemModel.AcademicYearTerm
                If (ChangePropertyValue(ItemModel.AcademicYearTerm, value, nameOf(AcademicYearTerm))) Then
                    RaisePropertyChanged(nameOf(AcademicYearTerm))
                    RaisePropertyChanged(nameOf(AcademicYearTerm_Visible))
                    RaisePropertyChanged(nameOf(AcademicYearTerm_AcademicYearTermLK))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(nameOf(AcademicYearTerm), vValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString(nameOf(AcademicYearTerm), "Academic Year Term")
            End If
            Return sLbl
        End Get
    End Property
    ''' <summary>
    ''' Checkbox backed by whether a term is set. Unchecking clears the term through its setter,
    ''' which marks the item modified. Checking takes the first entry of AvailableAcademicYearTermLK
    ''' and replaces any term already chosen. If that list is Nothing or empty, a message titled
    ''' with the term label is shown instead and the term stays Nothing, so the box reads back
    ''' unchecked.
    ''' </summary>
    Public Property AcademicYearTerm_IsChecked As Boolean
        Get
            Return Me.AcademicYearTerm IsNot Nothing
        End Get
        Set(value As Boolean)
            ' Captured before any change so PropertyModified gets the checked state as it was
            ' before this assignment.
            Dim bOldValue As Boolean = Me.AcademicYearTerm IsNot Nothing
            If (Not value) Then
                Me.AcademicYearTerm = Nothing
            Else
                If (Me.AvailableAcademicYearTermLK Is Nothing OrElse Me.AvailableAcademicYearTermLK.Count = 0) Then
                    DisplayMessage("Select " & Me.AcademicYearTerm_Label, "No 'Academic Year Terms' found. Please close this form and define at least one 'Academic Year Term' in order to select this option")
                Else
                    Me.AcademicYearTerm_AcademicYearTermLK = Me.AvailableAcademicYearTermLK(0)
                    RaisePropertyChanged(NameOf(AcademicYearTerm_AcademicYearTermLK))
                End If
            End If
            ' Raised whether or not anything changed. A refused check, when no terms are
            ' available, still makes a bound checkbox re-read its unchanged False value.
            RaisePropertyChanged(NameOf(AcademicYearTerm_IsChecked))
            RaisePropertyChanged(NameOf(AcademicYearTerm_Visible))
            PropertyModified(NameOf(AcademicYearTerm_IsChecked), bOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Unlike AcademicYear_Visible, single-item view hides this field while no term is set; other
    ''' view modes still show it. AcademicYearTerm_IsChecked raises this property, so the field
    ''' appears as soon as a term is picked.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            If (Me.AcademicYearTerm Is Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_ToolTip As String
        Get
            Dim sToolTip = UserDefinedToolTip(nameOf(AcademicYearTerm))
            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(nameOf(AcademicYearTerm) & "_ToolTip", "Enter Academic Year Term")
            End If
            Return sToolTip
        End Get
    End Property

#End Region
#Region "AgreementDate Fields (Date)"
    ''' <summary>
    ''' A user-code formatter wins. Otherwise the date is written as two-digit day, abbreviated
    ''' month name and two-digit year using CurrentUICulture, so the month abbreviation follows the
    ''' UI language rather than the formatting culture.
    ''' </summary>
    Public ReadOnly Property AgreementDate_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AgreementDate), sFormatted) = False Then
                sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AgreementDate)
            End If
            Return sFormatted
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable date; the design-time branch returns a fixed date converted implicitly from a
    ''' string. The setter raises AgreementDate_Formatted along with the field, so the displayed
    ''' text follows the value.
    ''' </summary>
    <VSEditor("tblTeacherContractAgreement", "AgreementDate")>
    Public Property AgreementDate As Date
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            If (ItemModel IsNot Nothing) Then
                Return ItemModel.AgreementDate
            End If
            ' With no model loaded, the lookup view model is asked for a Date stored under the
            ' field name AgreementDate.
            Return LKTeacherContractAgreementViewModel?.GetValue(Of Date)(nameOf(ItemModel.AgreementDate))
        End Get
        Set(value As Date)
            Dim vValue As Date
            If (ItemModel IsNot Nothing) Then
                vValue = ItemModel.AgreementDate
                If (ChangePropertyValue(ItemModel.AgreementDate, value, nameOf(AgreementDate))) Then
                    RaisePropertyChanged(nameOf(AgreementDate))
                    RaisePropertyChanged(nameOf(AgreementDate_Formatted))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(nameOf(AgreementDate), vValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AgreementDate_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AgreementDate), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString(nameOf(AgreementDate), "Agreement Date")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AgreementDate))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            ' Comparing a Date with Nothing in VB compares it with the default
                            ' Date (Date.MinValue), so single-item view hides an agreement date
                            ' that was never set. Other modes show it.
                            If (Me.AgreementDate = Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AgreementDate_ToolTip As String
        Get
            Dim sToolTip = UserDefinedToolTip(nameOf(AgreementDate))
            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(nameOf(AgreementDate) & "_ToolTip", "Enter Agreement Date")
            End If
            Return sToolTip
        End Get
    End Property

#End Region
#Region "TeacherContract Fields (Guid)"

    ''' <summary>
    ''' Same read and write pattern as AcademicYear. The lookup-entry notification names
    ''' TeacherContract_TeacherContractLK as a literal string, so a rename of that property is not
    ''' checked by the compiler.
    ''' </summary>
    <VSEditor("tblTeacherContractAgreement", "TeacherContract")>
    Public Property TeacherContract As Guid
        Get
            If (IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If (ItemModel IsNot Nothing) Then
                Return ItemModel.TeacherContract
            End If
            Return LKTeacherContractAgreementViewModel?.GetValue(Of Guid)(nameOf(ItemModel.TeacherContract))
        End Get
        Set(value As Guid)
            Dim vValue As Guid
            If (ItemModel IsNot Nothing) Then
                vValue = ItemModel.TeacherContract
                If (ChangePropertyValue(ItemModel.TeacherContract, value, nameOf(TeacherContract))) Then
                    RaisePropertyChanged(nameOf(TeacherContract))
                    RaisePropertyChanged("TeacherContract_TeacherContractLK")
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(nameOf(TeacherContract), vValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TeacherContract_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(TeacherContract), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString(nameOf(TeacherContract), "Teacher Contract")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property TeacherContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(TeacherContract))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherContract_ToolTip As String
        Get
            Dim sToolTip = UserDefinedToolTip(nameOf(TeacherContract))
            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(nameOf(TeacherContract) & "_ToolTip", "Enter Teacher Contract")
            End If
            Return sToolTip
        End Get
    End Property


#End Region
#Region "TeacherContractAgreement Fields (Guid)"

    ''' <summary>
    ''' Record key. Unlike the other fields, the lookup fallback reads the value stored under ID
    ''' instead of under the field name. EnsureItemLoadedAsync and the parameterless GetItemAsync
    ''' rely on this while no model is loaded. The setter raises only the field's own notification.
    ''' </summary>
    <VSEditor("tblTeacherContractAgreement", "TeacherContractAgreement")>
    Public Property TeacherContractAgreement As Guid
        Get
            If (IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If (ItemModel IsNot Nothing) Then
                Return ItemModel.TeacherContractAgreement
            End If
            Return LKTeacherContractAgreementViewModel?.GetValue(Of Guid)("ID")
        End Get
        Set(value As Guid)
            Dim vValue As Guid
            If (ItemModel IsNot Nothing) Then
                vValue = ItemModel.TeacherContractAgreement
                If (ChangePropertyValue(ItemModel.TeacherContractAgreement, value, nameOf(TeacherContractAgreement))) Then
                    RaisePropertyChanged(nameOf(TeacherContractAgreement))
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(nameOf(TeacherContractAgreement), vValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TeacherContractAgreement_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(TeacherContractAgreement), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString(nameOf(TeacherContractAgreement), "Teacher Contract Agreement")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property TeacherContractAgreement_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(TeacherContractAgreement))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherContractAgreement_ToolTip As String
        Get
            Dim sToolTip = UserDefinedToolTip(nameOf(TeacherContractAgreement))
            If (sToolTip = "") Then
                sToolTip = XperiosLanguage.GetLanguageString(nameOf(TeacherContractAgreement) & "_ToolTip", "Enter Teacher Contract Agreement")
            End If
            Return sToolTip
        End Get
    End Property


#End Region


    ''' <summary>
    ''' Typed view of the base LKViewModel. Every field getter's lookup fallback goes through it
    ''' with a null-conditional call.
    ''' </summary>
    Public ReadOnly Property LKTeacherContractAgreementViewModel As LKTeacherContractAgreementViewModel
        Get
            Return LKViewModel
        End Get
    End Property



    ''' <summary>
    ''' Delegates to the parent collection's root, so a standalone item returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If (Me.ParentCollection Is Nothing) Then
                Return Nothing
            End If
            Return Me.ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' ParentViewModel is copied from the collection with a null-conditional read, so a standalone
    ''' item gets Nothing there. When Attach is True, ParentCollection is dereferenced to add this
    ''' item to VmList, so attaching requires a collection. InitialiseViewModel is called last,
    ''' after every field above has been assigned.
    ''' </summary>
    Public Sub New(ParentCollection As TeacherContractAgreementViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel

        If (Attach) Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        ItemTypeDsc = "TeacherContractAgreements"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Replaces LKViewModel with a new lookup view model that wraps an empty
    ''' LKTeacherContractAgreementModel. The field getters' fallback then reads from that empty
    ''' lookup model.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim _LKViewModel As New LKTeacherContractAgreementViewModel() With {.LKTeacherContractAgreementModel = New LKTeacherContractAgreementModel()}
        LKViewModel = _LKViewModel
        Return
    End Sub

    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    Private m_AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel

#Region "AcademicYear Foreign Key Lookups"
    ''' <summary>
    ''' The getter prefers the parent collection's list, so all items in one collection read a
    ''' single shared list; the private field serves only a standalone item. The setter always
    ''' writes the private field, so setting this on an attached item does not change what the
    ''' getter returns. LoadLookupsAsync fills it, and GetItemAsync calls that only for standalone
    ''' items.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If (Me.ParentCollection IsNot Nothing) Then
                Return Me.ParentCollection.AcademicYearLK
            End If
            Return m_AcademicYearLK
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            ' Raises AcademicYear, not this property, when the stored list reference changes.
            If (ChangePropertyValue(m_AcademicYearLK, value, "")) Then
                RaisePropertyChanged(nameOf(AcademicYear))
            End If
        End Set
    End Property
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    ''' <summary>
    ''' A non-Nothing result from GetAvailableLK replaces the normal list entirely and is copied
    ''' into a new List on each read. Otherwise a missing base list gives Nothing, and an existing
    ''' one is passed through FilterLookup keyed by the field name.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            Dim vList As IEnumerable(Of LKAcademicYearViewModel) = Me.GetAvailableLK(Of LKAcademicYearViewModel)()
            If (vList IsNot Nothing) Then
                Return vList.ToList
            End If
            If (Me.AcademicYearLK Is Nothing) Then
                Return Nothing
            End If
            Return FilterLookup(Of LKAcademicYearViewModel)(nameOf(AcademicYear), Me.AcademicYearLK)
        End Get
    End Property
#End Region
#Region "AcademicYearTerm Foreign Key Lookups"
    ''' <summary>
    ''' Same sharing rule as AcademicYearLK: the collection's list first and the private field for a
    ''' standalone item. The setter writes only the private field and raises AcademicYearTerm when
    ''' it changes.
    ''' </summary>
    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If (Me.ParentCollection IsNot Nothing) Then
                Return Me.ParentCollection.AcademicYearTermLK
            End If
            Return m_AcademicYearTermLK
        End Get
        Set(value As List(Of LKAcademicYearTermViewModel))
            If (ChangePropertyValue(m_AcademicYearTermLK, value, "")) Then
                RaisePropertyChanged(nameOf(AcademicYearTerm))
            End If
        End Set
    End Property
    Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    ''' <summary>
    ''' Counterpart of AvailableAcademicYearLK for terms. AcademicYearTerm_IsChecked reads its count
    ''' and takes entry 0, so the order of this list decides which term checking the box selects.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            Dim vList As IEnumerable(Of LKAcademicYearTermViewModel) = Me.GetAvailableLK(Of LKAcademicYearTermViewModel)()
            If (vList IsNot Nothing) Then
                Return vList.ToList
            End If
            If (Me.AcademicYearTermLK Is Nothing) Then
                Return Nothing
            End If
            Return FilterLookup(Of LKAcademicYearTermViewModel)(nameOf(AcademicYearTerm), Me.AcademicYearTermLK)
        End Get
    End Property
#End Region
#Region "AcademicYear Referenced LK Fields (String)"

    ''' <summary>
    ''' Read-only value from the academic-year lookup entry. The null-conditional read gives Nothing
    ''' when no entry is available.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            If (IsDesignMode) Then
                Return "(AcademicYearDsc Value)"
            End If
            Return AcademicYear_AcademicYearLK?.AcademicYearDsc
        End Get
    End Property
    ''' <summary>
    ''' The user-code hook is asked with the full property name, but the language key is the bare
    ''' column name AcademicYearDsc.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYear_AcademicYearDsc), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYear_AcademicYearDsc))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            ' True both for an empty description and for a missing lookup entry,
                            ' because a Nothing string equals "" in VB. Single-item view then
                            ' hides the field.
                            If (AcademicYear_AcademicYearDsc = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYear Referenced LK Fields (Integer)"

    ''' <summary>
    ''' Number read from the academic-year lookup entry; the design-time branch returns 1.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            If (IsDesignMode) Then
                Return 1
            End If
            Return AcademicYear_AcademicYearLK?.AcademicYearNo
        End Get
    End Property
    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYear_AcademicYearNo), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYear_AcademicYearNo))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            ' Zero hides the number in single-item view; other view modes show it
                            ' even when it is 0.
                            If (AcademicYear_AcademicYearNo = 0) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYear Referenced LK Fields (Date)"

    ''' <summary>
    ''' Non-nullable date read from the academic-year lookup entry.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYear_AcademicYearLK?.DefaultFirstSession
        End Get
    End Property
    ''' <summary>
    ''' Same formatter as AgreementDate_Formatted. There is no null check, so a Date left at its
    ''' default is still formatted instead of shown blank.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYear_DefaultFirstSession), sFormatted) = False Then
                sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_DefaultFirstSession)
            End If
            Return sFormatted
        End Get
    End Property
    ''' <summary>
    ''' The language key DefaultFirstSession is also used by
    ''' AcademicYearTerm_DefaultFirstSession_Label. Both labels show the same translated text unless
    ''' UserGetLabelDsc answers for one of the full property names.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYear_DefaultFirstSession), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYear_DefaultFirstSession))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            ' Same default-date test as AgreementDate_Visible: Date.MinValue
                            ' counts as empty in single-item view.
                            If (AcademicYear_DefaultFirstSession = Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYear Referenced LK Fields (Byte)"

    ''' <summary>
    ''' Byte count from the academic-year lookup entry. Its _Visible property has no single-item
    ''' rule, so a value of 0 is still shown.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            If (IsDesignMode) Then
                Return 1
            End If
            Return AcademicYear_AcademicYearLK?.DefaultSessions
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYear_DefaultSessions), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYear_DefaultSessions))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYear Referenced LK Fields (Boolean)"

    ''' <summary>
    ''' Flag from the academic-year lookup entry. With no user rule it is visible in every view
    ''' mode, whether True or False.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            If (IsDesignMode) Then
                Return False
            End If
            Return AcademicYear_AcademicYearLK?.OpenSchedule
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYear_OpenSchedule), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYear_OpenSchedule))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYear Referenced LK Fields (Boolean)"

    ''' <summary>
    ''' Second flag, read and shown the same way as AcademicYear_OpenSchedule.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As Boolean
        Get
            If (IsDesignMode) Then
                Return False
            End If
            Return AcademicYear_AcademicYearLK?.OpenProgression
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenProgression_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYear_OpenProgression), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYear_OpenProgression))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYear Referenced LK Fields (Date)"

    ''' <summary>
    ''' Nullable date from the academic-year lookup entry. Nothing means no date is set, and the
    ''' _Formatted and _Visible properties below treat it as empty.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As Date?
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYear_OpenOrganisationInvoicing), sFormatted) = False Then
                ' Checked before formatting, so a Nothing date yields "" instead of formatted
                ' text. When UserGetFormattedValue answers, its text is used as it is.
                If (Me.AcademicYear_OpenOrganisationInvoicing IsNot Nothing) Then
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            Return sFormatted
        End Get
    End Property


    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYear_OpenOrganisationInvoicing), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYear_OpenOrganisationInvoicing))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            ' Hidden in single-item view only when the date is Nothing; any stored
                            ' date shows.
                            If (AcademicYear_OpenOrganisationInvoicing Is Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYear Referenced LK Fields (Date)"

    ''' <summary>
    ''' Nullable date read and displayed by the same rules as
    ''' AcademicYear_OpenOrganisationInvoicing.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As Date?
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYear_AcademicYearLK?.OpenIndividualInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYear_OpenIndividualInvoicing), sFormatted) = False Then
                If (Me.AcademicYear_OpenIndividualInvoicing IsNot Nothing) Then
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenIndividualInvoicing)
                End If
            End If
            Return sFormatted
        End Get
    End Property


    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYear_OpenIndividualInvoicing), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYear_OpenIndividualInvoicing))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            If (AcademicYear_OpenIndividualInvoicing Is Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYear Referenced LK Fields (Date)"

    ''' <summary>
    ''' Another nullable academic-year date: blank when Nothing, hidden in single-item view when
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As Date?
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYear_AcademicYearLK?.OpenOrganisationApplicationInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYear_OpenOrganisationApplicationInvoicing), sFormatted) = False Then
                If (Me.AcademicYear_OpenOrganisationApplicationInvoicing IsNot Nothing) Then
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return sFormatted
        End Get
    End Property


    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYear_OpenOrganisationApplicationInvoicing), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYear_OpenOrganisationApplicationInvoicing))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            If (AcademicYear_OpenOrganisationApplicationInvoicing Is Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYear Referenced LK Fields (Date)"

    ''' <summary>
    ''' Last nullable academic-year date; same formatting and visibility rules as the three above.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As Date?
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYear_AcademicYearLK?.OpenIndividualApplicationInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYear_OpenIndividualApplicationInvoicing), sFormatted) = False Then
                If (Me.AcademicYear_OpenIndividualApplicationInvoicing IsNot Nothing) Then
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return sFormatted
        End Get
    End Property


    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYear_OpenIndividualApplicationInvoicing), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYear_OpenIndividualApplicationInvoicing))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            If (AcademicYear_OpenIndividualApplicationInvoicing Is Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Both hooks are asked with the literal name AcademicYear_Archive, and the language lookup
    ''' uses the bare key Archive.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc("AcademicYear_Archive", sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' No single-item rule: the entry is visible in every mode unless UserCodeCheckVisibility hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region "AcademicYearTerm Referenced LK Fields (String)"

    ''' <summary>
    ''' Description from the term lookup entry, the one AcademicYearTerm_IsChecked sets to the first
    ''' available term. It is Nothing when no entry is available.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc As String
        Get
            If (IsDesignMode) Then
                Return "(AcademicYearTermDsc Value)"
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.AcademicYearTermDsc
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_AcademicYearTermDsc), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_AcademicYearTermDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_AcademicYearTermDsc))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            ' Same Nothing-equals-empty rule as
                            ' AcademicYear_AcademicYearDsc_Visible. With no term chosen,
                            ' single-item view hides the description.
                            If (AcademicYearTerm_AcademicYearTermDsc = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Referenced LK Fields (Guid)"

    ''' <summary>
    ''' The academic year stored on the chosen term, a separate value from this item's own
    ''' AcademicYear. Nothing in these properties keeps the two equal.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYear")>
    Public ReadOnly Property AcademicYearTerm_AcademicYear As Guid
        Get
            If (IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.AcademicYear
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_AcademicYear_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_AcademicYear), sLbl) = False) Then
                ' The language key is nameOf(AcademicYear), the same key AcademicYear_Label uses,
                ' so both labels read one translated text. The user-code hook still sees the
                ' distinct name AcademicYearTerm_AcademicYear.
                sLbl = XperiosLanguage.GetLanguageString(nameOf(AcademicYear), "Academic Year")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_AcademicYear))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Referenced LK Fields (Byte)"

    ''' <summary>
    ''' Byte from the term lookup entry. With no user rule it is visible in every mode, including
    ''' when it is 0.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "TermNo")>
    Public ReadOnly Property AcademicYearTerm_TermNo As Byte
        Get
            If (IsDesignMode) Then
                Return 1
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.TermNo
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_TermNo_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_TermNo), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("TermNo", "Term No")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_TermNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_TermNo))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Referenced LK Fields (Date)"

    ''' <summary>
    ''' Non-nullable start date of the chosen term; the design-time branch returns a fixed date
    ''' converted from a string.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "FromDate")>
    Public ReadOnly Property AcademicYearTerm_FromDate As Date
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.FromDate
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_FromDate_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYearTerm_FromDate), sFormatted) = False Then
                ' No null check here, so a default Date is formatted as text instead of being left
                ' blank.
                sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_FromDate)
            End If
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_FromDate_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_FromDate), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_FromDate))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            ' Date.MinValue counts as unset and hides the field in single-item
                            ' view.
                            If (AcademicYearTerm_FromDate = Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Referenced LK Fields (Date)"

    ''' <summary>
    ''' End date of the chosen term, with the same non-nullable formatting and visibility rules as
    ''' AcademicYearTerm_FromDate.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "ToDate")>
    Public ReadOnly Property AcademicYearTerm_ToDate As Date
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.ToDate
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_ToDate_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYearTerm_ToDate), sFormatted) = False Then
                sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_ToDate)
            End If
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ToDate_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_ToDate), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_ToDate))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            If (AcademicYearTerm_ToDate = Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Referenced LK Fields (Date)"

    ''' <summary>
    ''' First of three nullable break-date pairs on the term (this pair, then the 1 and 2 variants).
    ''' Each formats to "" and hides in single-item view when its value is Nothing.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate As Date?
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.BreakFromDate
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYearTerm_BreakFromDate), sFormatted) = False Then
                ' Guarding on Nothing keeps a missing break date blank instead of formatted.
                If (Me.AcademicYearTerm_BreakFromDate IsNot Nothing) Then
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_BreakFromDate)
                End If
            End If
            Return sFormatted
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_BreakFromDate), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("BreakFromDate", "Break From Date")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_BreakFromDate))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            If (AcademicYearTerm_BreakFromDate Is Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Referenced LK Fields (Date)"

    ''' <summary>
    ''' End of the first break pair; the same nullable rules as AcademicYearTerm_BreakFromDate.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate As Date?
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.BreakToDate
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYearTerm_BreakToDate), sFormatted) = False Then
                If (Me.AcademicYearTerm_BreakToDate IsNot Nothing) Then
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_BreakToDate)
                End If
            End If
            Return sFormatted
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_BreakToDate_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_BreakToDate), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("BreakToDate", "Break To Date")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_BreakToDate))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            If (AcademicYearTerm_BreakToDate Is Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Referenced LK Fields (Date)"

    ''' <summary>
    ''' Term-level DefaultFirstSession. It shares the DefaultFirstSession language key with the
    ''' academic-year version and, like it, is non-nullable with a default-date visibility test.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession As Date
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.DefaultFirstSession
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYearTerm_DefaultFirstSession), sFormatted) = False Then
                sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_DefaultFirstSession)
            End If
            Return sFormatted
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_DefaultFirstSession), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_DefaultFirstSession))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            If (AcademicYearTerm_DefaultFirstSession = Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Referenced LK Fields (Byte)"

    ''' <summary>
    ''' Term-level DefaultSessions. It shares its language key with AcademicYear_DefaultSessions and
    ''' has no single-item rule, so 0 is shown.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "DefaultSessions")>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions As Byte
        Get
            If (IsDesignMode) Then
                Return 1
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.DefaultSessions
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_DefaultSessions), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_DefaultSessions))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Referenced LK Fields (Date)"

    ''' <summary>
    ''' Second break pair, start date; nullable, blank and hidden in single-item view when Nothing.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate1")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1 As Date?
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.BreakFromDate1
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYearTerm_BreakFromDate1), sFormatted) = False Then
                If (Me.AcademicYearTerm_BreakFromDate1 IsNot Nothing) Then
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_BreakFromDate1)
                End If
            End If
            Return sFormatted
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_BreakFromDate1), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("BreakFromDate1", "Break From Date 1")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_BreakFromDate1))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            If (AcademicYearTerm_BreakFromDate1 Is Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Referenced LK Fields (Date)"

    ''' <summary>
    ''' Second break pair, end date; same nullable rules as its start date.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate1")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1 As Date?
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.BreakToDate1
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYearTerm_BreakToDate1), sFormatted) = False Then
                If (Me.AcademicYearTerm_BreakToDate1 IsNot Nothing) Then
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_BreakToDate1)
                End If
            End If
            Return sFormatted
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_BreakToDate1), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("BreakToDate1", "Break To Date 1")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_BreakToDate1))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            If (AcademicYearTerm_BreakToDate1 Is Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Referenced LK Fields (Date)"

    ''' <summary>
    ''' Third break pair, start date; same nullable rules as the other break dates.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate2")>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2 As Date?
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.BreakFromDate2
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYearTerm_BreakFromDate2), sFormatted) = False Then
                If (Me.AcademicYearTerm_BreakFromDate2 IsNot Nothing) Then
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_BreakFromDate2)
                End If
            End If
            Return sFormatted
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_BreakFromDate2), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("BreakFromDate2", "Break From Date 2")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_BreakFromDate2))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            If (AcademicYearTerm_BreakFromDate2 Is Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Referenced LK Fields (Date)"

    ''' <summary>
    ''' Third break pair, end date; same nullable rules as the other break dates.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate2")>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2 As Date?
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.BreakToDate2
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYearTerm_BreakToDate2), sFormatted) = False Then
                If (Me.AcademicYearTerm_BreakToDate2 IsNot Nothing) Then
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_BreakToDate2)
                End If
            End If
            Return sFormatted
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_BreakToDate2), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("BreakToDate2", "Break To Date 2")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_BreakToDate2))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            If (AcademicYearTerm_BreakToDate2 Is Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Referenced LK Fields (Date)"

    ''' <summary>
    ''' Term-level counterpart of AcademicYear_OpenOrganisationInvoicing, with the same language
    ''' key. Each value is read independently, one from each lookup entry.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing As Date?
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.OpenOrganisationInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYearTerm_OpenOrganisationInvoicing), sFormatted) = False Then
                If (Me.AcademicYearTerm_OpenOrganisationInvoicing IsNot Nothing) Then
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_OpenOrganisationInvoicing)
                End If
            End If
            Return sFormatted
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_OpenOrganisationInvoicing), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_OpenOrganisationInvoicing))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            If (AcademicYearTerm_OpenOrganisationInvoicing Is Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Referenced LK Fields (Date)"

    ''' <summary>
    ''' Term-level counterpart of AcademicYear_OpenIndividualInvoicing; nullable, with the same
    ''' language key and display rules.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing As Date?
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.OpenIndividualInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYearTerm_OpenIndividualInvoicing), sFormatted) = False Then
                If (Me.AcademicYearTerm_OpenIndividualInvoicing IsNot Nothing) Then
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_OpenIndividualInvoicing)
                End If
            End If
            Return sFormatted
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_OpenIndividualInvoicing), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_OpenIndividualInvoicing))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            If (AcademicYearTerm_OpenIndividualInvoicing Is Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Referenced LK Fields (Date)"

    ''' <summary>
    ''' Term-level counterpart of AcademicYear_OpenOrganisationApplicationInvoicing; nullable, blank
    ''' and hidden in single-item view when Nothing.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing As Date?
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.OpenOrganisationApplicationInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYearTerm_OpenOrganisationApplicationInvoicing), sFormatted) = False Then
                If (Me.AcademicYearTerm_OpenOrganisationApplicationInvoicing IsNot Nothing) Then
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return sFormatted
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_OpenOrganisationApplicationInvoicing), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return sLbl
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_OpenOrganisationApplicationInvoicing))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            If (AcademicYearTerm_OpenOrganisationApplicationInvoicing Is Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "AcademicYearTerm Referenced LK Fields (Date)"

    ''' <summary>
    ''' Term-level counterpart of AcademicYear_OpenIndividualApplicationInvoicing, read from the
    ''' term lookup entry and Nothing when no entry is available.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing As Date?
        Get
            If (IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            Return AcademicYearTerm_AcademicYearTermLK?.OpenIndividualApplicationInvoicing
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue(NameOf(AcademicYearTerm_OpenIndividualApplicationInvoicing), sFormatted) = False Then
                If (Me.AcademicYearTerm_OpenIndividualApplicationInvoicing IsNot Nothing) Then
                    sFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return sFormatted
        End Get
    End Property


    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim sLbl As String = ""
            If (UserGetLabelDsc(nameOf(AcademicYearTerm_OpenIndividualApplicationInvoicing), sLbl) = False) Then
                sLbl = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return sLbl
        End Get
    End Property

    ''' <summary>
    ''' As with every nullable date here, single-item view hides the field only when the value is
    ''' Nothing, and other modes always show it.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(nameOf(AcademicYearTerm_OpenIndividualApplicationInvoicing))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.SingleItemView
                            If (AcademicYearTerm_OpenIndividualApplicationInvoicing Is Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
