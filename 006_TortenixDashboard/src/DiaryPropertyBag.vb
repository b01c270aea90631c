Imports System.ComponentModel
Imports Tortenix.DataObject.Models

''' <summary>
''' Describes one property through its PropertyInfo, with the attributes DynamicTypeDescriptor has
''' worked out for it (a DynamicReadonlyAttribute becomes a ReadOnlyAttribute).
''' </summary>
Public Class PropertyInfoDescriptor
    Inherits PropertyDescriptor

    Private ReadOnly m_PropertyInfo As Reflection.PropertyInfo

    Public Sub New(propertyInfo As Reflection.PropertyInfo, attributes As Attribute())
        MyBase.New(propertyInfo.Name, attributes)
        m_PropertyInfo = propertyInfo
    End Sub

    Public Overrides ReadOnly Property ComponentType As Type
        Get
            Return m_PropertyInfo.DeclaringType
        End Get
    End Property

    Public Overrides ReadOnly Property IsReadOnly As Boolean
        Get
            Dim readOnlyAttribute = TryCast(Attributes(GetType(ReadOnlyAttribute)), ReadOnlyAttribute)
            Return Not m_PropertyInfo.CanWrite OrElse (readOnlyAttribute IsNot Nothing AndAlso readOnlyAttribute.IsReadOnly)
        End Get
    End Property

    Public Overrides ReadOnly Property PropertyType As Type
        Get
            Return m_PropertyInfo.PropertyType
        End Get
    End Property

    Public Overrides Function CanResetValue(component As Object) As Boolean
        Return False
    End Function

    Public Overrides Function GetValue(component As Object) As Object
        Return m_PropertyInfo.GetValue(component, Nothing)
    End Function

    Public Overrides Sub ResetValue(component As Object)
    End Sub

    Public Overrides Sub SetValue(component As Object, value As Object)
        m_PropertyInfo.SetValue(component, value, Nothing)
        OnValueChanged(component, EventArgs.Empty)
    End Sub

    Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
        Return False
    End Function

End Class

''' <summary>
''' What the diary's property grid shows of the selected session: its plan, venue, room, times,
''' teachers and task result. LoadProperties fills it again for each selection; it is read only.
''' </summary>
Public Class DiaryPropertyBag
    Implements ICustomTypeDescriptor

    Private m_ActivityPlan As String
    Private m_Venue As String
    Private m_Room As String
    Private m_StartDateTime As Date
    Private m_EndDateTime As Date
    Private m_Duration As String
    Private m_SessionNo As Short
    Private m_Teachers As String
    Private m_TaskResult As String
    Private m_Notes As String
    Private m_Conflicts As Boolean

    Public Sub LoadProperties(DisplayMode As TortenixScheduleDiary.DisplayModeEnum,
                              tblDiaryVenue As tblDiaryVenue,
                              tblDiaryUser As tblDiaryUser,
                              htTeachers As Hashtable,
                              tblActivityPlanList As List(Of tblActivityPlan))

        Dim tblActivityPlan = tblActivityPlanList.FirstOrDefault(Function(O) O.tblProvisions.SelectMany(Function(P) P.tblSchedules).Any(Function(S) S.Schedule = tblDiaryVenue.Schedule))

        m_ActivityPlan = If(tblActivityPlan Is Nothing, "", tblActivityPlan.ActivityPlanDsc)
        m_Venue = If(tblActivityPlan Is Nothing, "", tblActivityPlan.VenueDsc)
        m_Room = If(tblDiaryVenue.tblVenueRoomByVenueRoom Is Nothing, "", tblDiaryVenue.tblVenueRoomByVenueRoom.RoomDsc)
        m_SessionNo = tblDiaryVenue.SessionNo
        m_Notes = tblDiaryVenue.Notes

        ' In teacher mode the times are the teacher's own, which can differ from the venue booking.
        Dim duration As Short
        If DisplayMode = TortenixScheduleDiary.DisplayModeEnum.Teacher AndAlso tblDiaryUser IsNot Nothing Then
            m_StartDateTime = tblDiaryUser.StartDateTime
            duration = tblDiaryUser.Duration
            m_TaskResult = If(tblDiaryUser.tblTaskResult Is Nothing, "", tblDiaryUser.tblTaskResult.TaskResultDsc)
            m_Conflicts = tblDiaryUser.ConflictingDiaryUserList.Count > 0
        Else
            m_StartDateTime = tblDiaryVenue.StartDateTime
            duration = tblDiaryVenue.Duration
            m_TaskResult = If(tblDiaryVenue.tblTaskResult Is Nothing, "", tblDiaryVenue.tblTaskResult.TaskResultDsc)
            m_Conflicts = tblDiaryVenue.ConflictingDiaryVenueList.Count > 0
        End If
        m_EndDateTime = m_StartDateTime.AddMinutes(duration)
        m_Duration = String.Format("{0}:{1}", Format(duration \ 60, "0"), Format(duration Mod 60, "00"))

        m_Teachers = String.Join(", ", tblDiaryVenue.tblDiaryUsers.Select(Function(O) If(htTeachers.ContainsKey(O.ContactId), CStr(htTeachers(O.ContactId)), "")).Where(Function(O) O <> ""))
    End Sub

    <Category("Session"), DisplayName("Activity Plan"), [ReadOnly](True)>
    Public ReadOnly Property ActivityPlan As String
        Get
            Return m_ActivityPlan
        End Get
    End Property

    <Category("Session"), DisplayName("Session No"), [ReadOnly](True)>
    Public ReadOnly Property SessionNo As Short
        Get
            Return m_SessionNo
        End Get
    End Property

    <Category("Session"), DisplayName("Task Result"), [ReadOnly](True)>
    Public ReadOnly Property TaskResult As String
        Get
            Return m_TaskResult
        End Get
    End Property

    <Category("Session"), DisplayName("Conflicts"), [ReadOnly](True)>
    Public ReadOnly Property Conflicts As Boolean
        Get
            Return m_Conflicts
        End Get
    End Property

    <Category("Session"), [ReadOnly](True)>
    Public ReadOnly Property Notes As String
        Get
            Return m_Notes
        End Get
    End Property

    <Category("Where"), [ReadOnly](True)>
    Public ReadOnly Property Venue As String
        Get
            Return m_Venue
        End Get
    End Property

    <Category("Where"), [ReadOnly](True)>
    Public ReadOnly Property Room As String
        Get
            Return m_Room
        End Get
    End Property

    <Category("When"), DisplayName("Start"), [ReadOnly](True)>
    Public ReadOnly Property StartDateTime As Date
        Get
            Return m_StartDateTime
        End Get
    End Property

    <Category("When"), DisplayName("End"), [ReadOnly](True)>
    Public ReadOnly Property EndDateTime As Date
        Get
            Return m_EndDateTime
        End Get
    End Property

    <Category("When"), [ReadOnly](True)>
    Public ReadOnly Property Duration As String
        Get
            Return m_Duration
        End Get
    End Property

    <Category("Who"), [ReadOnly](True)>
    Public ReadOnly Property Teachers As String
        Get
            Return m_Teachers
        End Get
    End Property

#Region "ICustomTypeDescriptor"
    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return DynamicTypeDescriptor.GetProperties(Me)
    End Function

    Public Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return DynamicTypeDescriptor.GetProperties(Me)
    End Function

    Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Public Function GetEditor(editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Function GetEvents(attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function
#End Region

End Class
