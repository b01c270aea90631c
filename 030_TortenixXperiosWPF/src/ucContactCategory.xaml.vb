' A WPF user control that shows contact categories held as one bit-flag integer: either a
' read-only list of the chosen categories or, in edit mode, a checklist of the allowed ones. Three
' dependency properties drive it. ContactCategoryRequired is the mask of categories on offer,
' ContactCategorySelected is the mask currently chosen, and EditMode switches between the two
' views. Their change callbacks drop the cached checklist and raise PropertyChanged, so bindings
' re-read the list properties, which build items through BuildNewList. Ticking an item calls back
' into the control, which sums the ticked flags into ContactCategorySelected and marks the
' DataContext as modified.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports Infragistics.Windows.Selection.SelectionContainers

Partial Public Class ucContactCategory
    Inherits UserControlBaseView
    Implements INotifyPropertyChanged


    ''' <summary>
    ''' Raised only with the names of the two computed list properties, so bindings re-read them;
    ''' those lists have no setters of their own.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Shared ReadOnly EditModeProperty As System.Windows.DependencyProperty =
                                        System.Windows.DependencyProperty.Register("EditMode",
                                        GetType(Boolean), GetType(ucContactCategory),
                                        New FrameworkPropertyMetadata(False, New PropertyChangedCallback(AddressOf EditModeChanged)))

    Public Property EditMode() As Boolean
        Get
            Return CType(GetValue(EditModeProperty), Boolean)
        End Get
        Set(ByVal value As Boolean)
            SetValue(EditModeProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' The callback is shared by every instance, so it casts the sender to reach that control's own
    ''' cache and event.
    ''' </summary>
    Private Shared Sub EditModeChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        CType(d, ucContactCategory).OnEditModeChanged()
    End Sub
    ''' <summary>
    ''' Clearing the cache makes the next read of ContactCategoryAvailableList rebuild it with fresh
    ''' check states. Both lists are announced because switching mode changes which one the view
    ''' shows.
    ''' </summary>
    Private Sub OnEditModeChanged()
        m_ContactCategoryAvailableList = Nothing
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ContactCategoryAvailableList"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ContactCategorySelectedList"))
    End Sub


    ''' <summary>
    ''' A value of 0 (the default) makes BuildNewList return an empty list, so the checklist offers
    ''' nothing.
    ''' </summary>
    Public Shared ReadOnly ContactCategoryRequiredProperty As System.Windows.DependencyProperty =
                                    System.Windows.DependencyProperty.Register("ContactCategoryRequired",
                                    GetType(Integer), GetType(ucContactCategory),
                                    New FrameworkPropertyMetadata(0, New PropertyChangedCallback(AddressOf ContactCategoryRequiredChanged)))

    Public Property ContactCategoryRequired() As Integer
        Get
            Return CType(GetValue(ContactCategoryRequiredProperty), Integer)
        End Get
        Set(ByVal value As Integer)
            SetValue(ContactCategoryRequiredProperty, value)
        End Set
    End Property

    Private Shared Sub ContactCategoryRequiredChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        CType(d, ucContactCategory).OnContactCategoryRequiredChanged()
    End Sub
    ''' <summary>
    ''' Outside edit mode the cached list, if one exists, is kept, and the getter returns it
    ''' unchanged despite the notification.
    ''' </summary>
    Private Sub OnContactCategoryRequiredChanged()
        If (EditMode) Then
            m_ContactCategoryAvailableList = Nothing
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ContactCategoryAvailableList"))
    End Sub


    ''' <summary>
    ''' Example: 5 means User (1) plus Creditor (4).
    ''' </summary>
    Public Shared ContactCategorySelectedProperty As System.Windows.DependencyProperty =
                                    System.Windows.DependencyProperty.Register("ContactCategorySelected",
                                    GetType(Integer), GetType(ucContactCategory),
                                    New FrameworkPropertyMetadata(0, New PropertyChangedCallback(AddressOf ContactCategorySelectedChanged)))

    Public Property ContactCategorySelected() As Integer
        Get
            Return CType(GetValue(ContactCategorySelectedProperty), Integer)
        End Get
        Set(ByVal value As Integer)
            SetValue(ContactCategorySelectedProperty, value)
        End Set
    End Property

    Private Shared Sub ContactCategorySelectedChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        CType(d, ucContactCategory).OnContactCategorySelectedChanged()
    End Sub
    ''' <summary>
    ''' In edit mode the checklist is rebuilt so its ticks follow the new mask. The selected list is
    ''' always announced because its getter builds a fresh list on every read.
    ''' </summary>
    Private Sub OnContactCategorySelectedChanged()
        If (EditMode) Then
            m_ContactCategoryAvailableList = Nothing
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ContactCategoryAvailableList"))
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ContactCategorySelectedList"))
    End Sub

    ''' <summary>
    ''' One checklist entry: a single flag value, its display text and its tick state. It keeps a
    ''' reference to its owning control so ticks can update the control's mask.
    ''' </summary>
    Public Class ContactCategoryRequiredViewModel
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        Private ucContactCategory As ucContactCategory

        ''' <summary>
        ''' The values go through the property setters, so each raises PropertyChanged; IsChecked
        ''' starts as False.
        ''' </summary>
        Public Sub New(ucContactCategory As ucContactCategory, ContactCategory As Integer, ContactCategoryDsc As String)
            Me.ucContactCategory = ucContactCategory
            Me.ContactCategory = ContactCategory
            Me.ContactCategoryDsc = ContactCategoryDsc
        End Sub

        Private m_ContactCategory As Integer
        Public Property ContactCategory() As Integer
            Get
                Return m_ContactCategory
            End Get
            Set(ByVal value As Integer)
                m_ContactCategory = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ContactCategory"))
            End Set
        End Property

        Private m_ContactCategoryDsc As String
        Public Property ContactCategoryDsc() As String
            Get
                Return m_ContactCategoryDsc
            End Get
            Set(ByVal value As String)
                m_ContactCategoryDsc = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ContactCategoryDsc"))
            End Set
        End Property

        Private m_IsChecked As Boolean = False
        ''' <summary>
        ''' Used by bindings. After storing the value, it recomputes the owning control's selected
        ''' mask.
        ''' </summary>
        Public Property IsChecked() As Boolean
            Get
                Return m_IsChecked
            End Get
            Set(ByVal value As Boolean)
                m_IsChecked = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsChecked"))
                ucContactCategory.UpdateContactCategorySelected()
            End Set
        End Property

        ''' <summary>
        ''' Sets the tick without raising an event or recomputing the mask. While the list getter is
        ''' still initialising items, going through IsChecked would sum a half-filled list into
        ''' ContactCategorySelected and clear the cache mid-loop.
        ''' </summary>
        Public Sub SetChecked(IsChecked As Boolean)
            m_IsChecked = IsChecked
        End Sub
    End Class


    ''' <summary>
    ''' Does nothing outside edit mode. Each item holds a distinct power of two, so summing the
    ''' ticked values gives the same result as a bitwise Or. For example, ticking User (1) and
    ''' School (8) gives 9. With no cached list, the total is 0.
    ''' </summary>
    Public Sub UpdateContactCategorySelected()
        If (EditMode) Then
            Dim Total As Integer = 0
            If (Not m_ContactCategoryAvailableList Is Nothing) Then
                For Each T As ContactCategoryRequiredViewModel In m_ContactCategoryAvailableList
                    If (T.IsChecked) Then
                        Total = Total + T.ContactCategory
                    End If
                Next
            End If
            ' If the value changes, OnContactCategorySelectedChanged runs. In edit mode it clears
            ' the cache, so the checklist is rebuilt with new item instances after each tick.
            ContactCategorySelected = Total
            ' DataContext must implement IUpdateableViewModel, or this conversion throws.
            CType(DataContext, Tortenix.Core.ViewModels.IUpdateableViewModel).Modified = True
        End If
    End Sub

    ''' <summary>
    ''' Lazily built cache; Nothing means the next read of ContactCategoryAvailableList rebuilds it.
    ''' </summary>
    Private m_ContactCategoryAvailableList As List(Of ContactCategoryRequiredViewModel) = Nothing
    Private m_ContactCategorySelectedList As List(Of ContactCategoryRequiredViewModel)
    Public ReadOnly Property ContactCategoryAvailableList As List(Of ContactCategoryRequiredViewModel)
        Get
            ' Items come from the Required mask and are ticked where the Selected mask shares
            ' their bit. For example, Required 7 and Selected 5 give User ticked, Debtor unticked
            ' and Creditor ticked. The field is assigned before the loop, so a nested read sees
            ' the new list.
            If (m_ContactCategoryAvailableList Is Nothing) Then
                m_ContactCategoryAvailableList = BuildNewList(ContactCategoryRequired)
                For Each T As ContactCategoryRequiredViewModel In m_ContactCategoryAvailableList
                    If ((ContactCategorySelected And T.ContactCategory) <> 0) Then
                        T.SetChecked(True)
                    Else
                        T.SetChecked(False)
                    End If
                Next
            End If
            Return m_ContactCategoryAvailableList
        End Get
    End Property

    ''' <summary>
    ''' Rebuilt on every read and never cached. Its items stay unticked because SetChecked is not
    ''' called on them.
    ''' </summary>
    Public ReadOnly Property ContactCategorySelectedList As List(Of ContactCategoryRequiredViewModel)
        Get
            Return BuildNewList(ContactCategorySelected)
        End Get
    End Property

    ''' <summary>
    ''' Tests the 15 flags from 1 to 16384 in ascending order and adds an item, with localised text,
    ''' for each set bit. Higher bits are ignored and 0 yields an empty list. For example, 260 = 256
    ''' + 4 gives Creditor, then Parent/Guardian.
    ''' </summary>
    Private Function BuildNewList(CompareValue As Integer) As List(Of ContactCategoryRequiredViewModel)
        Dim RtnLst As New List(Of ContactCategoryRequiredViewModel)
        If ((CompareValue And 1) <> 0) Then
            RtnLst.Add(New ContactCategoryRequiredViewModel(Me, 1, Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("User", "User")))
        End If
        If ((CompareValue And 2) <> 0) Then
            RtnLst.Add(New ContactCategoryRequiredViewModel(Me, 2, Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Debtor", "Debtor")))
        End If
        If ((CompareValue And 4) <> 0) Then
            RtnLst.Add(New ContactCategoryRequiredViewModel(Me, 4, Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Creditor", "Creditor")))
        End If
        If ((CompareValue And 8) <> 0) Then
            RtnLst.Add(New ContactCategoryRequiredViewModel(Me, 8, Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("School", "School")))
        End If
        If ((CompareValue And 16) <> 0) Then
            RtnLst.Add(New ContactCategoryRequiredViewModel(Me, 16, Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Centre", "Centre")))
        End If
        If ((CompareValue And 32) <> 0) Then
            RtnLst.Add(New ContactCategoryRequiredViewModel(Me, 32, Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Teacher", "Teacher")))
        End If
        If ((CompareValue And 64) <> 0) Then
            RtnLst.Add(New ContactCategoryRequiredViewModel(Me, 64, Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Booker", "Booker")))
        End If
        If ((CompareValue And 128) <> 0) Then
            RtnLst.Add(New ContactCategoryRequiredViewModel(Me, 128, Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Prospect", "Prospect")))
        End If
        If ((CompareValue And 256) <> 0) Then
            RtnLst.Add(New ContactCategoryRequiredViewModel(Me, 256, Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Parent/Guardian", "Parent/Guardian")))
        End If
        If ((CompareValue And 512) <> 0) Then
            RtnLst.Add(New ContactCategoryRequiredViewModel(Me, 512, Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Pupil", "Pupil")))
        End If
        If ((CompareValue And 1024) <> 0) Then
            RtnLst.Add(New ContactCategoryRequiredViewModel(Me, 1024, Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Employee", "Employee")))
        End If
        If ((CompareValue And 2048) <> 0) Then
            RtnLst.Add(New ContactCategoryRequiredViewModel(Me, 2048, Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Bank", "Bank")))
        End If
        If ((CompareValue And 4096) <> 0) Then
            RtnLst.Add(New ContactCategoryRequiredViewModel(Me, 4096, Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("NTD", "NTD")))
        End If
        If ((CompareValue And 8192) <> 0) Then
            RtnLst.Add(New ContactCategoryRequiredViewModel(Me, 8192, Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("NTC", "NTC")))
        End If
        If ((CompareValue And 16384) <> 0) Then
            RtnLst.Add(New ContactCategoryRequiredViewModel(Me, 16384, Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Repairer", "Repairer")))
        End If
        Return RtnLst
    End Function

End Class
