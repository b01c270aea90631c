Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

Partial Public Class TortenixResourceRequirement
    Inherits System.Windows.Forms.UserControl

#Region "Events"
    Public Delegate Sub ModifiedEventHandler()
    Public Delegate Sub DisplayModeChangedEventHandler()
    Public Delegate Sub LastReturnDueTextChangedEventHandler(ByVal LastReturnDueText As String)
#End Region

    ''' <summary>
    ''' Set by the hire form when it switches between its single-resource and multiple-resource
    ''' layouts; the requirement grids are the editor of a multiple-resource hire.
    ''' </summary>
    Public Property IsMultiResourceHire As Boolean
        Get
            Return m_IsMultiResourceHire
        End Get
        Set(value As Boolean)
            m_IsMultiResourceHire = value
        End Set
    End Property

    ''' <summary>
    ''' The latest return due date of the hire's resources still out, as shown beside the hire
    ''' details. Setting it tells the hire form through LastReturnDueTextChanged.
    ''' </summary>
    Public Property LastReturnDueText As String
        Get
            Return m_LastReturnDueText
        End Get
        Set(value As String)
            m_LastReturnDueText = value
            RaiseEvent LastReturnDueTextChanged(value)
        End Set
    End Property

    ''' <summary>
    ''' Binds the hire's requirements, with their assignments and billing periods, to the grids.
    ''' The list of resources made unavailable is the caller's own, shared with the hire form.
    ''' </summary>
    Public Sub Display(ByVal tblResourceHireLoan As tblResourceHireLoan, ByVal IsNewHire As Boolean, ByVal ResourcesMadeNonAvailableInMemoryList As List(Of Guid))
        m_tblResourceHireLoan = tblResourceHireLoan
        Me.IsNewHire = IsNewHire
        m_ResourcesMadeNonAvailableInMemoryList = ResourcesMadeNonAvailableInMemoryList

        ComboLookup.LookupResourceType(cbxResourceType, False)
        ComboLookup.LookupActivityRate(cbxActivityRate, "H", False)
        ComboLookup.LookupRemission(cbxRemission)

        BSResourceRequirement.DataSource = m_tblResourceHireLoan.tblResourceHireLoanRequirements
        BSResourceRequirement.ResetBindings(False)

        RefreshLastReturnDue()
    End Sub

    ''' <summary>
    ''' Works out LastReturnDueText from the assignments not yet returned; empty when none of them
    ''' has a return due date.
    ''' </summary>
    Private Sub RefreshLastReturnDue()
        Dim lastDue As Date? = (From a In m_tblResourceHireLoan.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments)
                                Where Not a.DateReturned.HasValue AndAlso a.DateReturnDue.HasValue
                                Select a.DateReturnDue).Max()
        LastReturnDueText = If(lastDue.HasValue, lastDue.Value.ToShortDateString, "")
    End Sub

End Class
