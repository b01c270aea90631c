Imports Tortenix.DataObject
Imports Tortenix.CoreV4

Public Class frmSubject
    Inherits frmRecordCardBase

    Private tblSubject As DataObject.Models.tblSubject

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Subject"
    End Sub


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ' Override the establishment of communication and extract menu items.

        DefineCommunicationAndExtractMenuItems("{SubjectDsc}", "Subjects", Tortenix.CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblSubject"))

        ' Wire up the Form Data Changed to the event handler which sets the Modified flag - which in turn enables the Save menu.

        AddHandler txtSubjectDsc.TextChanged, AddressOf FormDataChanged
        Me.ActiveControl = txtSubjectDsc

    End Sub

    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As System.Guid) As System.Guid

        Me.txtSubjectDsc.Focus()
        ' The designer sets MaxLength to 50; this narrows it to 30 so typing matches the
        ' 30-character limit that UpdateData enforces.
        Me.txtSubjectDsc.MaxLength = 30

        CurDisplayType = DisplayType

        ' if the id is empty then this is a new object.
        If ID = Guid.Empty Then
            tblSubject = New DataObject.Models.tblSubject
            Exists = False
            PadlockExtender1.SetEnablePadlock(txtSubjectDsc, EnableType.Insert)

        Else

            Try
                SyncLookupView(ID)

                Using objSubject As New Subject(Common.ConnectionKey)
                    tblSubject = objSubject.GetSubject(ID)
                End Using
                Exists = True
                PadlockExtender1.SetEnablePadlock(txtSubjectDsc, EnableType.Update)

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Subject")
                ' Leaving here returns Guid.Empty, and the record is never displayed.
                Exit Function
            End Try

        End If

        ' A lookup that finds no row falls back to a blank new subject rather than failing.
        If tblSubject Is Nothing Then
            tblSubject = New DataObject.Models.tblSubject
            Exists = False
        End If

        ' Set the record card DTO - so that the base class which handles the population 
        ' of the audit log and reminder grids can determine what table to deal with.

        RecordCardDTO = tblSubject

        ID = tblSubject.Subject

        DisplayData()

        Return ID

    End Function


#Region " Control Events "

    Private Sub FormDataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modified = True
    End Sub

#End Region

#Region " Overridden Functions "

    Public Overrides Function ValidateData() As String

        Using SubjectBO As New Subject(Common.ConnectionKey)
            Return SubjectBO.ValidateSubject(tblSubject)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try

            ' The lookup list is only kept in step in Edit mode, and only when the entity actually
            ' changed.
            If CurDisplayType = formDisplayType.Edit Then
                If Not tblSubject.ChangeTracker.State = DataObject.Models.ObjectState.Unchanged Then

                    Dim lkSubject As dtoSubjectLookup

                    ' An existing record rewrites the current lookup entry in place; a new one
                    ' appends an entry.
                    If Exists Then
                        lkSubject = LKbm.Current
                    Else
                        lkSubject = New dtoSubjectLookup
                        LKView.Add(lkSubject)
                    End If

                    lkSubject.ID = tblSubject.Subject
                    lkSubject.SubjectDsc = tblSubject.SubjectDsc

                    ' reposition the fact that adding a new record moves onto the next record (as is the behaviour)
                    Dim LKpos As Integer = LKbm.Position
                    LKbm.Position += 1
                    LKbm.Position -= 1
                    LKbm.Position = LKpos

                End If
            End If

            Using objSubject As New Subject(Common.ConnectionKey)
                objSubject.UpdateSubject(UpdateContext, tblSubject)
            End Using

            Modified = False

            Return True

        Catch Ex As Exception

            ShowErrorMessage(Ex.Message, "Update Error")
            Return False

        End Try

    End Function

    Private Sub DisplayData()

        With tblSubject

            txtSubjectDsc.Text = .SubjectDsc

        End With

        ' Assigning the text above raises TextChanged, which sets Modified; clearing it here keeps
        ' a freshly loaded record from counting as edited.
        Modified = False

    End Sub

    Public Overrides Sub UpdateData()

        ' Longer text is cut rather than rejected, so saving goes ahead: 35 characters keep only
        ' the first 30.
        If txtSubjectDsc.Text.Length > 30 Then
            ShowErrorMessage("Subject Description must be 30 characters or less", "Subject")
            txtSubjectDsc.Text = Mid(txtSubjectDsc.Text, 1, 30)
        End If

        tblSubject.SubjectDsc = txtSubjectDsc.Text
    End Sub

#End Region

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.InitialiseFunction()
    End Sub

End Class
