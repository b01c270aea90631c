Imports System.ComponentModel

Namespace PupilPropertyBag

    ''' <summary>
    ''' What the external pupil lookup's property grid shows of the pupil a tuition batch or review
    ''' is matching: the pupil's identity as the batch gives it, and the activity plan and venue
    ''' the tuition is for. LoadProperties fills it; it is read only.
    ''' </summary>
    Public Class PupilPropertyBag

        Private m_UPN As String
        Private m_FirstName As String
        Private m_LastName As String
        Private m_DOB As String
        Private m_ActivityPlan As String
        Private m_Venue As String

        Public Sub LoadProperties(ByVal UPN As String, ByVal FirstName As String, ByVal LastName As String,
                                  ByVal DOB As String, ByVal ActivityPlanDsc As String, ByVal VenueDsc As String)
            m_UPN = UPN
            m_FirstName = FirstName
            m_LastName = LastName
            m_DOB = DOB
            m_ActivityPlan = ActivityPlanDsc
            m_Venue = VenueDsc
        End Sub

        <Category("Pupil"), [ReadOnly](True)>
        Public ReadOnly Property UPN As String
            Get
                Return m_UPN
            End Get
        End Property

        <Category("Pupil"), DisplayName("First Name"), [ReadOnly](True)>
        Public ReadOnly Property FirstName As String
            Get
                Return m_FirstName
            End Get
        End Property

        <Category("Pupil"), DisplayName("Last Name"), [ReadOnly](True)>
        Public ReadOnly Property LastName As String
            Get
                Return m_LastName
            End Get
        End Property

        <Category("Pupil"), DisplayName("Date of Birth"), [ReadOnly](True)>
        Public ReadOnly Property DOB As String
            Get
                Return m_DOB
            End Get
        End Property

        <Category("Tuition"), DisplayName("Activity Plan"), [ReadOnly](True)>
        Public ReadOnly Property ActivityPlan As String
            Get
                Return m_ActivityPlan
            End Get
        End Property

        <Category("Tuition"), [ReadOnly](True)>
        Public ReadOnly Property Venue As String
            Get
                Return m_Venue
            End Get
        End Property

    End Class

End Namespace
