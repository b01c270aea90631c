' Implements a five-star rating control. Its Rating, Mode, SubmittedRating, UseHalfStars and
' UniqueIdentifier dependency properties drive the display through change callbacks that rebuild
' star lists and repaint the buttons named Star1 to Star5. In EditAndSubmit mode, hovering or the
' plus and minus buttons set a pending TempUserRating; Submit copies it into Rating and switches
' to View, and Change reopens editing from the current Rating. In EditDynamic mode, hovering
' writes Rating directly. Computed members such as WhichStarList, WhichMargin and SubmitVisible
' have no dependency property behind them, so handlers raise PropertyChanged for them by hand
' after changing state. The ucSecureMessage and ucSelectImages controls only load their XAML
' content in their constructors.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation

''' <summary>
''' Rating User Control Behaviour. 
''' If in <c>View</c> mode we want to show a static star rating, a value which needs to be set outside of this control.
''' If in <c>EditAndSubmit</c> mode we want to be able to select a rating by hovering AND clicking, requires <c>Submit -> Change</c> buttons in order to set the value.
''' </summary>
Partial Public Class ucRating
    Inherits UserControlBaseView
    Implements INotifyPropertyChanged

#Region " --- Colours --- "
    ''' <summary>
    ''' FillStarButtons maps GoldenRod to the full-star template and LightGoldenRod to the hover
    ''' template. Any other value, including Transparent, falls through to the empty-star template.
    ''' </summary>
    Public Enum Colours
        GoldenRod
        Transparent
        LightGoldenRod
    End Enum
#End Region

#Region " --- Behaviour Enumerables --- "

    ''' <summary>
    ''' View ignores hovering. EditAndSubmit keeps the hovered value pending until Submit.
    ''' EditDynamic writes the hovered value straight into Rating.
    ''' </summary>
    Public Enum ModeEnum
        View
        EditAndSubmit
        EditDynamic
    End Enum
#End Region


#Region " --- DependencyProperty --- "

    ''' <summary>
    ''' The default of 0 means no star is filled until a value is set. Every change runs
    ''' RatingChanged, which rebuilds StarList and repaints the buttons.
    ''' </summary>
    Public Shared ReadOnly RatingProperty As DependencyProperty = DependencyProperty.Register(
        "Rating",
        GetType(Double),
        GetType(ucRating),
        New FrameworkPropertyMetadata(CDbl(0)) With {.PropertyChangedCallback = New PropertyChangedCallback(AddressOf RatingChanged)})


    ''' <summary>
    ''' These are assigned once in the shared constructor rather than by field initializers. Each
    ''' registration wires its own static change callback.
    ''' </summary>
    Public Shared Property ModeProperty() As DependencyProperty
    Public Shared Property SubmittedRatingProperty() As DependencyProperty
    Public Shared Property UseHalfStarsProperty() As DependencyProperty
    Public Shared Property UniqueIdentifierProperty() As DependencyProperty


    Shared Sub New()
        'Register Properties
        ModeProperty = DependencyProperty.Register("Mode", GetType(ModeEnum), GetType(ucRating), New FrameworkPropertyMetadata(ModeEnum.View, AddressOf ModeChanged))
        SubmittedRatingProperty = DependencyProperty.Register("SubmittedRating", GetType(Boolean), GetType(ucRating), New FrameworkPropertyMetadata(False, AddressOf SubmittedRatingChanged))
        UseHalfStarsProperty = DependencyProperty.Register("UseHalfStars", GetType(Boolean), GetType(ucRating), New FrameworkPropertyMetadata(False, AddressOf UseHalfStarsChanged))
        ' A change to this value resets the control back to a fresh, unsubmitted editing state
        ' through OnUniqueIDChanged.
        UniqueIdentifierProperty = DependencyProperty.Register("UniqueIdentifier", GetType(String), GetType(ucRating), New FrameworkPropertyMetadata("", AddressOf UniqueIdentifierChanged))
    End Sub

#End Region


#Region " --- Properties --- "

    Public Property Rating() As Double
        Get
            Return CType(Me.GetValue(RatingProperty), Double)
        End Get
        Set(ByVal value As Double)
            Me.SetValue(RatingProperty, value)
        End Set
    End Property

    Public Property Mode() As ModeEnum
        Get
            Return CType(Me.GetValue(ModeProperty), ModeEnum)
        End Get
        Set(ByVal value As ModeEnum)
            Me.SetValue(ModeProperty, value)
        End Set
    End Property

    Public Property SubmittedRating As Boolean
        Get
            ' The Object returned by GetValue is converted implicitly to Boolean.
            Return Me.GetValue(SubmittedRatingProperty)
        End Get
        Set
            Me.SetValue(SubmittedRatingProperty, Value)
        End Set
    End Property

    Public Property UseHalfStars As Boolean
        Get
            Return Me.GetValue(UseHalfStarsProperty)
        End Get
        Set
            Me.SetValue(UseHalfStarsProperty, Value)
        End Set
    End Property

    Public Property UniqueIdentifier As String
        Get
            Return Me.GetValue(UniqueIdentifierProperty)
        End Get
        Set
            Me.SetValue(UniqueIdentifierProperty, Value)
        End Set
    End Property

#End Region

#Region " --- Methods --- "

    ''' <summary>
    ''' A mode change redraws the stars from the current Rating, so the buttons match the value the
    ''' new mode starts from.
    ''' </summary>
    Private Shared Sub ModeChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ucRating As ucRating = CType(d, ucRating)

        ucRating.OnRatingChanged()
    End Sub

    Private Shared Sub RatingChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ucRating As ucRating = CType(d, ucRating)

        ucRating.OnRatingChanged()
    End Sub

    ''' <summary>
    ''' User Rating Changed. Just re-render the control and display the appropriate amount of gold stars
    ''' </summary>
    Shared Sub UserRatingChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Clears the pending hover value before redrawing, so a later mouse leave repaints from
        ' zero rather than from a stale choice.
        Dim ucRating As ucRating = CType(d, ucRating)
        ucRating.TempUserRating = 0
        ucRating.OnRatingChanged()
    End Sub

    Public Shared Sub SubmittedRatingChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ucRating As ucRating = CType(d, ucRating)

        ucRating.OnSubmittedChanged()
    End Sub

    ''' <summary>
    ''' Toggle between using 0.5 values for half stars and 1.0 values if not using half stars
    ''' </summary>
    Public Shared Sub UseHalfStarsChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ucRating As ucRating = CType(d, ucRating)

        ucRating.OnHalfStarsChanged()
    End Sub

    ''' <summary>
    ''' Toggle between using 0.5 values for half stars and 1.0 values if not using half stars
    ''' </summary>
    Private Sub OnHalfStarsChanged()
        ' StarChange is the step used by Plus_Click and Minus_Click. With half stars on, three
        ' presses from zero reach 1.5 instead of 3.
        If Me.UseHalfStars = True Then
            Me.StarChange = 0.5
        Else
            Me.StarChange = 1.0
        End If

        ' StarChange is a plain property, so bindings only see the new step through this
        ' notification.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("StarChange"))
    End Sub


    Public Shared Sub UniqueIdentifierChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ucRating As ucRating = CType(d, ucRating)

        ucRating.OnUniqueIDChanged()
    End Sub

    Private Sub OnRatingChanged()
        ' Builds a new list rather than clearing the old one, so bindings that receive the
        ' StarList notification get a new reference. An entry of False stands for a full star and
        ' True for a trailing half star: Rating 3.5 gives False, False, False, True, and Rating 0
        ' gives an empty list.
        m_StarList = New List(Of Boolean)

        For i As Double = 1 To Int(Rating)
            m_StarList.Add(False)
        Next

        If Not Rating = Int(Rating) Then
            m_StarList.Add(True)
        End If

        ' The Double is narrowed implicitly to the Integer parameter, which rounds to nearest with
        ' ties to even. Rating 3.5 fills four buttons and Rating 2.5 fills two.
        FillStarButtons(Rating, Colours.GoldenRod)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("StarList"))
    End Sub

    Private Sub OnSubmittedChanged()
    End Sub

    Private Sub OnUniqueIDChanged()
        ' Setting the SubmittedRating and Mode dependency properties also runs their own
        ' callbacks. The Mode callback redraws the buttons from the current Rating.
        SubmittedRating = False
        m_RatingStarList = New List(Of Boolean)
        TempUserRating = 0

        Mode = ModeEnum.EditAndSubmit
        ' Mode, SubmitVisible, RatingStarList, WhichStarList and WhichMargin all derive from the
        ' state reset above, so each is announced so that bindings re-read it.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Mode"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SubmittedRating"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SubmitVisible"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("RatingStarList"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("WhichStarList"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("WhichMargin"))
    End Sub

#End Region

#Region " --- Properties --- "

    Public ReadOnly Property InViewMode() As Boolean
        Get
            Return Mode.Equals(ModeEnum.View)
        End Get
    End Property

    ReadOnly Property Submit_Label As String
        Get
            ' Looks up a localized caption by key and passes "Submit" as the second argument;
            ' Change_Label below does the same with "Change".
            Return Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Submit_Label", "Submit")
        End Get
    End Property

    ReadOnly Property Change_Label As String
        Get
            Return Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Change_Label", "Change")
        End Get
    End Property

    Public ReadOnly Property WhichStarList() As List(Of Boolean)
        Get
            ' Once submitted, the list is rebuilt from Rating on every read. Before that, the list
            ' cached by OnRatingChanged is returned.
            If SubmittedRating = True Then
                Return FillStars(Rating)

            Else
                Return StarList
            End If
        End Get
    End Property

    Public ReadOnly Property WhichMargin() As Thickness
        Get
            If SubmittedRating = True Then
                ' Shifts the stars up by 10 after submission and down by 4 before it. Callers must
                ' raise WhichMargin whenever SubmittedRating changes, because nothing else
                ' announces it.
                Return New Thickness(0, -10, 0, 0)
            Else
                Return New Thickness(0, 4, 0, 0)
            End If

        End Get
    End Property

    Private m_StarList As List(Of Boolean) = Nothing
    Public ReadOnly Property StarList() As List(Of Boolean)
        Get
            Return m_StarList
        End Get
    End Property

    Private m_RatingStarList As List(Of Boolean)
    Public Property RatingStarList() As List(Of Boolean)
        Get
            Return m_RatingStarList
        End Get
        Set(ByVal value As List(Of Boolean))
            ' Only replaces the backing list when given a different instance, and raises no
            ' notification. Code that changes it, such as Minus_Click, raises RatingStarList
            ' itself.
            If m_RatingStarList IsNot value Then
                m_RatingStarList = value
            End If
        End Set
    End Property

    Public ReadOnly Property SubmitVisible() As Boolean
        Get
            ' The Submit button is shown only while editing in EditAndSubmit mode with a nonzero
            ' pending value. EditDynamic has no submit step, so it returns False there.
            If TempUserRating = 0 OrElse Me.Mode <> ModeEnum.EditAndSubmit Then
                Return False
            Else
                Return True
            End If

        End Get
    End Property

    ''' <summary>
    ''' Holds five entries, each False, one per star button.
    ''' </summary>
    Private _EmptyStarList As List(Of Boolean) = New List(Of Boolean)({False, False, False, False, False})
    Public Property EmptyStarList() As List(Of Boolean)
        Get
            Return _EmptyStarList
        End Get
        Set(ByVal value As List(Of Boolean))
            _EmptyStarList = value
        End Set
    End Property

    Private _TempUserRating As Double = 0.0
    ''' <summary>
    ''' The pending rating chosen by hovering or by the plus and minus buttons. It becomes Rating
    ''' only when Submit_Click copies it.
    ''' </summary>
    Public Property TempUserRating() As Double
        Get
            Return _TempUserRating
        End Get
        Set(ByVal value As Double)
            _TempUserRating = value
        End Set
    End Property

    Private _StarChange As Double = 1.0
    Public Property StarChange() As Double
        Get
            Return _StarChange
        End Get
        Set(ByVal value As Double)
            _StarChange = value
        End Set
    End Property

#End Region


#Region " --- Button Press Events --- "

#Region " --- Toggle between -1 and +1 button events --- "
    Private Sub Minus_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' The bound check is made before stepping. With StarChange 0.5 and a pending value of 0.5,
        ' one press gives 0 and a further press does nothing.
        If TempUserRating > 0 Then
            TempUserRating -= StarChange
            ' The star list is rebuilt from the pending value rather than from Rating, so the
            ' preview changes without touching the committed value.
            m_RatingStarList = FillStars(TempUserRating)
        End If

        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("RatingStarList"))
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("SubmitVisible"))
    End Sub

    Private Sub Plus_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Stepping by StarChange from 4 with whole stars gives 5, after which further presses do
        ' nothing.
        If TempUserRating < 5 Then
            TempUserRating += StarChange
            m_RatingStarList = FillStars(TempUserRating)
        End If

        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("RatingStarList"))
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("SubmitVisible"))
    End Sub
#End Region


#Region " --- Submit -> Change Button Events --- "

    Private Sub Change_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Starts from the committed Rating, so Submit shows at once when that rating is nonzero.
        ' Clearing SubmittedRating switches WhichStarList back to the cached StarList.
        Mode = ModeEnum.EditAndSubmit
        TempUserRating = Rating
        SubmittedRating = False
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("WhichStarList"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("WhichMargin"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SubmitVisible"))
    End Sub

    Private Sub Submit_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Setting Rating runs RatingChanged, which rebuilds StarList and repaints the buttons.
        ' Switching to View then stops hover events from changing them.
        Rating = TempUserRating
        Mode = ModeEnum.View
        SubmittedRating = True

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("WhichStarList"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("WhichMargin"))
    End Sub

#End Region

#End Region

#Region " --- Filling the Star List * For View Only --- "

    ''' <summary>
    ''' Uses the same rule as OnRatingChanged: one False per whole star from Int, plus True when a
    ''' fraction remains. The value 4.5 yields five entries ending in True.
    ''' </summary>
    Private Function FillStars(ByVal Rating As Double) As List(Of Boolean)
        Dim returnList As New List(Of Boolean)

        For i As Double = 1 To Int(Rating)
            returnList.Add(False)
        Next

        If Not Rating = Int(Rating) Then
            returnList.Add(True)
        End If
        Return returnList
    End Function

#End Region

#Region " --- Menu Star Button Events for Rating user interaction --- "


    ''' <summary>
    ''' If Hover fill all stars before this one gold
    ''' </summary>
    Private Sub Star1_MouseEnter(sender As Object, e As Input.MouseEventArgs)
        Dim header As Button = CType(sender, Button)

        If Not Me.Mode = ModeEnum.View Then
            ' The character at index 4 is the digit after "Star", so a button named Star3 gives 3.
            ' Each hover therefore picks a whole number even when half stars are on.
            Dim StarNo As Integer = Integer.Parse(CStr(header.Name.ElementAt(4)))
            FillStarButtons(StarNo, Colours.GoldenRod)
            TempUserRating = StarNo
            ' Only EditDynamic commits the hovered value at once. EditAndSubmit keeps it in
            ' TempUserRating until Submit.
            If Me.Mode = ModeEnum.EditDynamic Then Me.Rating = StarNo
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SubmitVisible"))
        End If
    End Sub

    Private Sub Star1_MouseLeave(sender As Object, e As Input.MouseEventArgs)

        If Not Me.Mode = ModeEnum.View Then
            ' Restores the display to the pending value once the pointer leaves, so a rating set
            ' by hovering stays shown. A pending value of 0 empties all five stars.
            FillStarButtons(TempUserRating, Colours.GoldenRod)
        End If
    End Sub

#End Region

#Region " --- Controls of how to fill the Stars --- "


    ''' <summary>
    ''' Looks up buttons Star1 to StarNo by name and gives each the template for the chosen colour,
    ''' then resets the remaining buttons up to Star5 to the empty template. With StarNo 2, Star1
    ''' and Star2 are filled and Star3 to Star5 are emptied.
    ''' </summary>
    Private Sub FillStarButtons(ByVal StarNo As Integer, ByVal Colour As Colours)
        ' Fill them based on the string referring to the button name
        For i As Integer = 1 To StarNo

            Dim btn As Button = CType(Me.FindName(String.Format("Star{0}", i.ToString)), Button)

            If Colour = Colours.GoldenRod Then
                btn.Template = Me.FindResource("ButtonItemFullStar")
            ElseIf Colour = Colours.LightGoldenRod Then
                btn.Template = Me.FindResource("HoverButtonItemFullStar")
            Else
                btn.Template = Me.FindResource("ButtonEmptyItemFullStar")
            End If

        Next
        ' When StarNo is 5, the loop range 6 To 5 would not run anyway, so this check only skips
        ' an empty loop.
        If Not StarNo = 5 Then
            For i As Integer = StarNo + 1 To 5
                Dim btn As Button = CType(Me.FindName(String.Format("Star{0}", i.ToString)), Button)
                btn.Template = Me.FindResource("ButtonEmptyItemFullStar")
            Next
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Raised by hand for computed members, since only the registered dependency properties notify
    ''' bindings on their own.
    ''' </summary>
    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

End Class
''' <summary>
'''     Interaction logic for ucSecureMessage.xaml
''' </summary>
Partial Public Class ucSecureMessage
    Inherits UserControlBaseView

#Region " --- Constructor(s) --- "

    ''' <summary>
    ''' InitializeComponent loads the XAML content; named elements are available only after it runs.
    ''' The ucSelectImages constructor below does the same.
    ''' </summary>
    Public Sub New()

        ' Call à InitializeComponent requis par le concepteur.
        InitializeComponent()

    End Sub

#End Region

End Class
''' <summary>
'''     Interaction logic for ucSelectImages.xaml
''' </summary>
Partial Public Class ucSelectImages
    Inherits UserControlBaseView

#Region " --- Constructor(s) --- "

    Public Sub New()

        ' Call à InitializeComponent requis par le concepteur.
        InitializeComponent()

    End Sub

#End Region
End Class
