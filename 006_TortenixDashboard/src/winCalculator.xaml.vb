' Keeps a monthly price estimate for eleven modules, each priced as a user count times a per-user
' cost, and sets itself as its own DataContext so the window's bindings read these properties
' directly. Each user-count setter raises PropertyChanged for the count, for that module's cost,
' for TotalCost and for AnnualCost, so the bound totals refresh. TotalCost adds the eleven module
' costs, and AnnualCost multiplies that sum by 12. The per-user costs and the cost and total
' properties raise no notifications of their own, so bound values refresh only after a user count
' is set.
Imports System.ComponentModel

Public Class winCalculator
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Bindings subscribe to this event. Each raise names one property, and WPF then re-reads only
    ''' that property.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Setting DataContext to the window itself lets XAML bind to names such as TuitionUsers or
    ''' TotalCost without a separate view model.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.DataContext = Me
    End Sub

    ''' <summary>
    ''' Takes the property name as a literal string, so renaming a property also means changing the
    ''' matching strings in the setters and in any bindings.
    ''' </summary>
    Private Sub RaisePropertyChanged(PropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub

    ''' <summary>
    ''' Assigns through ByRef, so the caller's backing field is updated. It returns True every time,
    ''' so each setter raises its notifications even when the new value equals the old one.
    ''' </summary>
    Private Function ChangePropertyValue(Of T)(ByRef Store As T, Value As T) As Boolean
        Store = Value
        Return True
    End Function

    ''' <summary>
    ''' An auto-property with no change notification: setting it does not refresh TuitionCost or the
    ''' totals until TuitionUsers is set again.
    ''' </summary>
    Public Property TuitionUserCost As Integer = 20

    Private m_TuitionUsers As Integer = 1
    Public Property TuitionUsers() As Integer
        Get
            Return m_TuitionUsers
        End Get
        Set(ByVal value As Integer)
            ' Notifies the count first, then the module cost, then the two totals. Any property
            ' that depends on a user count must appear in this list, or its binding shows a stale
            ' value.
            If ChangePropertyValue(m_TuitionUsers, value) Then
                RaisePropertyChanged("TuitionUsers")
                RaisePropertyChanged("TuitionCost")
                RaisePropertyChanged("TotalCost")
                RaisePropertyChanged("AnnualCost")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Computed on every read rather than stored, so it always matches the current count and price.
    ''' With the defaults it is 1 × 20 = 20.
    ''' </summary>
    Public ReadOnly Property TuitionCost As Integer
        Get
            Return Me.TuitionUsers * Me.TuitionUserCost
        End Get
    End Property

    Public Property BillingUserCost As Integer = 10

    Private m_BillingUsers As Integer = 1
    Public Property BillingUsers() As Integer
        Get
            Return m_BillingUsers
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_BillingUsers, value) Then
                RaisePropertyChanged("BillingUsers")
                RaisePropertyChanged("BillingCost")
                RaisePropertyChanged("TotalCost")
                RaisePropertyChanged("AnnualCost")
            End If
        End Set
    End Property

    Public ReadOnly Property BillingCost As Integer
        Get
            Return Me.BillingUsers * Me.BillingUserCost
        End Get
    End Property

    ''' <summary>
    ''' Instruments has the same per-user price and starting count of 1 as Billing, so each adds 10
    ''' to the default total.
    ''' </summary>
    Public Property InstrumentsUserCost As Integer = 10

    Private m_InstrumentsUsers As Integer = 1
    Public Property InstrumentsUsers() As Integer
        Get
            Return m_InstrumentsUsers
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_InstrumentsUsers, value) Then
                RaisePropertyChanged("InstrumentsUsers")
                RaisePropertyChanged("InstrumentsCost")
                RaisePropertyChanged("TotalCost")
                RaisePropertyChanged("AnnualCost")
            End If
        End Set
    End Property

    Public ReadOnly Property InstrumentsCost As Integer
        Get
            Return Me.InstrumentsUsers * Me.InstrumentsUserCost
        End Get
    End Property

    ''' <summary>
    ''' Ensembles starts with one user at 5, which adds 5 to the default total.
    ''' </summary>
    Public Property EnsemblesUserCost As Integer = 5

    Private m_EnsemblesUsers As Integer = 1
    Public Property EnsemblesUsers() As Integer
        Get
            Return m_EnsemblesUsers
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_EnsemblesUsers, value) Then
                RaisePropertyChanged("EnsemblesUsers")
                RaisePropertyChanged("EnsemblesCost")
                RaisePropertyChanged("TotalCost")
                RaisePropertyChanged("AnnualCost")
            End If
        End Set
    End Property

    Public ReadOnly Property EnsemblesCost As Integer
        Get
            Return Me.EnsemblesUsers * Me.EnsemblesUserCost
        End Get
    End Property

    Public Property ExamsUserCost As Integer = 5

    ''' <summary>
    ''' Exams starts at zero users, as do Audition, Events, Rapport, Academy, Vision and Appraise,
    ''' so these modules add nothing to the total until a count is entered.
    ''' </summary>
    Private m_ExamsUsers As Integer = 0
    Public Property ExamsUsers() As Integer
        Get
            Return m_ExamsUsers
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_ExamsUsers, value) Then
                RaisePropertyChanged("ExamsUsers")
                RaisePropertyChanged("ExamsCost")
                RaisePropertyChanged("TotalCost")
                RaisePropertyChanged("AnnualCost")
            End If
        End Set
    End Property

    Public ReadOnly Property ExamsCost As Integer
        Get
            Return Me.ExamsUsers * Me.ExamsUserCost
        End Get
    End Property

    Public Property AuditionUserCost As Integer = 15

    Private m_AuditionUsers As Integer = 0
    Public Property AuditionUsers() As Integer
        Get
            Return m_AuditionUsers
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_AuditionUsers, value) Then
                RaisePropertyChanged("AuditionUsers")
                RaisePropertyChanged("AuditionCost")
                RaisePropertyChanged("TotalCost")
                RaisePropertyChanged("AnnualCost")
            End If
        End Set
    End Property

    Public ReadOnly Property AuditionCost As Integer
        Get
            Return Me.AuditionUsers * Me.AuditionUserCost
        End Get
    End Property
    Public Property EventsUserCost As Integer = 15

    Private m_EventsUsers As Integer = 0
    Public Property EventsUsers() As Integer
        Get
            Return m_EventsUsers
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_EventsUsers, value) Then
                RaisePropertyChanged("EventsUsers")
                RaisePropertyChanged("EventsCost")
                RaisePropertyChanged("TotalCost")
                RaisePropertyChanged("AnnualCost")
            End If
        End Set
    End Property

    Public ReadOnly Property EventsCost As Integer
        Get
            Return Me.EventsUsers * Me.EventsUserCost
        End Get
    End Property

    Public Property RapportUserCost As Integer = 10

    Private m_RapportUsers As Integer = 0
    Public Property RapportUsers() As Integer
        Get
            Return m_RapportUsers
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_RapportUsers, value) Then
                RaisePropertyChanged("RapportUsers")
                RaisePropertyChanged("RapportCost")
                RaisePropertyChanged("TotalCost")
                RaisePropertyChanged("AnnualCost")
            End If
        End Set
    End Property

    Public ReadOnly Property RapportCost As Integer
        Get
            Return Me.RapportUsers * Me.RapportUserCost
        End Get
    End Property

    Public Property AcademyUserCost As Integer = 15

    Private m_AcademyUsers As Integer = 0
    Public Property AcademyUsers() As Integer
        Get
            Return m_AcademyUsers
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_AcademyUsers, value) Then
                RaisePropertyChanged("AcademyUsers")
                RaisePropertyChanged("AcademyCost")
                RaisePropertyChanged("TotalCost")
                RaisePropertyChanged("AnnualCost")
            End If
        End Set
    End Property

    Public ReadOnly Property AcademyCost As Integer
        Get
            Return Me.AcademyUsers * Me.AcademyUserCost
        End Get
    End Property
    ''' <summary>
    ''' Vision and Appraise are priced at 1 per user, so each module's cost equals its user count.
    ''' </summary>
    Public Property VisionUserCost As Integer = 1
    Private m_VisionUsers As Integer = 0
    Public Property VisionUsers() As Integer
        Get
            Return m_VisionUsers
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_VisionUsers, value) Then
                RaisePropertyChanged("VisionUsers")
                RaisePropertyChanged("VisionCost")
                RaisePropertyChanged("TotalCost")
                RaisePropertyChanged("AnnualCost")
            End If
        End Set
    End Property

    Public ReadOnly Property VisionCost As Integer
        Get
            Return Me.VisionUsers * Me.VisionUserCost
        End Get
    End Property

    Public Property AppraiseUserCost As Integer = 1
    Private m_AppraiseUsers As Integer = 0
    Public Property AppraiseUsers() As Integer
        Get
            Return m_AppraiseUsers
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_AppraiseUsers, value) Then
                RaisePropertyChanged("AppraiseUsers")
                RaisePropertyChanged("AppraiseCost")
                RaisePropertyChanged("TotalCost")
                RaisePropertyChanged("AnnualCost")
            End If
        End Set
    End Property

    Public ReadOnly Property AppraiseCost As Integer
        Get
            Return Me.AppraiseUsers * Me.AppraiseUserCost
        End Get
    End Property

    ''' <summary>
    ''' Sums all eleven module costs. Adding a new module means adding its cost here and adding
    ''' "TotalCost" and "AnnualCost" notifications to its setter. With the defaults this gives 20 +
    ''' 10 + 10 + 5 = 45, because the remaining modules are at zero.
    ''' </summary>
    Public ReadOnly Property TotalCost As Integer
        Get
            Dim Total As Integer = 0
            Total += Me.TuitionCost
            Total += Me.BillingCost
            Total += Me.InstrumentsCost
            Total += Me.EnsemblesCost
            Total += Me.ExamsCost
            Total += Me.AuditionCost
            Total += Me.EventsCost
            Total += Me.RapportCost
            Total += Me.VisionCost
            Total += Me.AppraiseCost
            Total += Me.AcademyCost
            Return Total
        End Get
    End Property

    ''' <summary>
    ''' Twelve times the monthly total, so the defaults give 45 × 12 = 540. Every user-count setter
    ''' raises this name too, because it depends on TotalCost.
    ''' </summary>
    Public ReadOnly Property AnnualCost As Integer
        Get
            Return Me.TotalCost * 12
        End Get
    End Property

End Class
