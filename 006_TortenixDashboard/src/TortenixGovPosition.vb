' Fills its parent and, on each Display call, fetches a school's governor positions through
' Governor1.GetSchoolPositions and binds that list to the grid through bsGovPositions.
Imports Tortenix.DataObject
Public Class TortenixGovPosition

    Private m_SchoolID As Object
    Private m_listGovPositions As List(Of dtoGovPosition)
    Private m_isInitialised As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dock = DockStyle.Fill
    End Sub

    Private Sub CheckInitialised()
        If m_isInitialised = False Then
            m_isInitialised = True
        End If
    End Sub

    Public Sub Display(ByVal SchoolID As Guid)
        m_SchoolID = SchoolID
        CheckInitialised()
        ' The Governor1 instance is disposed when this block ends, and only the returned list is
        ' kept.
        Using parGov As New Governor1(Tortenix.CoreV4.Common.ConnectionKey)
            m_listGovPositions = parGov.GetSchoolPositions(SchoolID)
        End Using
        bsGovPositions.DataSource = m_listGovPositions
        dgGovPositions.DataSource = bsGovPositions
    End Sub
End Class
