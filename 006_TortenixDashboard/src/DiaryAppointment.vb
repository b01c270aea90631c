Imports System.ComponentModel
Imports System.Windows.Forms

Imports Tortenix.Core

Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

''' <summary>
''' Base for attributes whose value is read at run time from another property of the same object,
''' rather than fixed at compile time.
''' </summary>
<AttributeUsage(AttributeTargets.Property)> Public MustInherit Class DependsOnPropertyAttribute
    Inherits Attribute
    Private _property As String
    Private _index() As Object

    ' This method will be called from DynamicTypeDescriptor.GetProperties
    ' to evaluate the expression
    Public Function Evaluate(container As Object) As Attribute
        ' A missing property yields Nothing, which the subclass must handle.
        Return OnEvaluateComplete(RuntimeEvaluator.Eval(container, _property, _index))
    End Function

    ' Notify the inherited classes that they have a value to work with
    Protected MustOverride Function OnEvaluateComplete(value As Object) As Attribute

    ' The constructor only takes a property name
    Protected Sub New([property] As String)
        _property = [property]
        ' Nothing marks a non-indexed property for PropertyInfo.GetValue.
        _index = Nothing
    End Sub

    ' The constructor that supports properties that are indexed
    Protected Sub New([property] As String, index As Integer)
        _property = [property]
        ' One-element index array, so only single-index properties are supported.
        _index = New Object(0) {}
        _index(0) = index
    End Sub

    Private Class RuntimeEvaluator
        Public Shared Function Eval(container As Object, [property] As String, index As Object()) As Object
            Dim info As Reflection.PropertyInfo = container.[GetType]().GetProperty([property])
            ' The property is looked up by name on the runtime type, so a misspelt name returns
            ' Nothing silently rather than failing.
            If info Is Nothing = False Then
                Return info.GetValue(container, index)
            End If
            Return Nothing
        End Function
    End Class
End Class


''' <summary>
''' Marks a property read-only whenever the named Boolean property is True.
''' </summary>
Public Class DynamicReadonlyAttribute
    Inherits DependsOnPropertyAttribute

    ' Pass the ctor call to the base class
    Public Sub New([property] As String)
        MyBase.New([property])

    End Sub

    ' Pass the ctor call to the base class
    Public Sub New([property] As String, index As Integer)
        MyBase.New([property], index)

    End Sub

    ' Once MyBase.Evaluate has been invoked this method will get
    ' called. At that point you can do anything with the evaluated
    ' 'Value' property. You can change it this is your chance. You MUST
    ' return a System.ComponentModel.Attribute here. If your change
    ' the value you can return a new attribute based on the value
    ' or return the original. Not returning an Attribute or
    ' making your value incompatible with what you return will result in errors
    Protected Overrides Function OnEvaluateComplete(value As Object) As Attribute
        Try
            ' A missing property or a Nothing value means editable.
            If IsNothing(value) = True Then value = False
            Return New ReadOnlyAttribute(DirectCast(value, Boolean))
        Catch
            ' A non-Boolean value fails the DirectCast, and the property then stays editable
            ' instead of throwing.
            Return New ReadOnlyAttribute(False)
        End Try

    End Function
End Class

''' <summary>
''' Builds property descriptors fresh on each call, so dynamic attributes reflect the object's
''' current state.
''' </summary>
Public Class DynamicTypeDescriptor
    Public Shared Function GetProperties(component As Object) As System.ComponentModel.PropertyDescriptorCollection

        Dim _properties() As Reflection.PropertyInfo = component.[GetType]().GetProperties(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public)
        Dim _descriptors = New System.Collections.ArrayList(_properties.Length)

        'Loop through the properties. Looking for our 
        'DependsOnPropertyAttribute. If we do not find one then we
        'just copy the existing attribute into our array. If we do 
        'find one then we evaluate the expression in the attribute and
        'replace our attribute with whatever the attribute's evaluate
        'function gives us

        For Each _property In _properties
            Dim _currentatts = New System.Collections.ArrayList()
            ' Get the custom attributes. The true means show inherited.
            Dim _atts() As Object = _property.GetCustomAttributes(True)
            'loop through them all. If we find our attribute on a 
            'property do our special processing.
            For Each _att As Attribute In _atts
                ' Each dynamic attribute is swapped for the concrete attribute it evaluates to;
                ' all others pass through unchanged.
                If TypeOf _att Is DependsOnPropertyAttribute Then

                    'This class shows the power of dynamic attributes.
                    'You can add whatever attributes you want here (even ones that do not implement the
                    'DependsOnPropertyAttribute, and gain any functionality you want.
                    _currentatts.Add(DirectCast(_att, DependsOnPropertyAttribute).Evaluate(component))
                Else
                    'Just copy the existing attribute
                    _currentatts.Add(_att)
                End If
            Next _att
            'Add our descriptor
            _descriptors.Add(New PropertyInfoDescriptor(_property, DirectCast(_currentatts.ToArray(GetType(Attribute)), Attribute())))
        Next _property

        Return New PropertyDescriptorCollection(DirectCast(_descriptors.ToArray(GetType(PropertyDescriptor)), PropertyDescriptor()))
    End Function
End Class

Public Class DiaryAppointment
    Private m_tblDiaryVenue As tblDiaryVenue
    Private m_tblDiaryUser As tblDiaryUser
    Private m_tblActivityPlan As tblActivityPlan

    Private m_htVenueRoom As Hashtable

    Private m_dtoTeacherLookupList As List(Of dtoTeacherLookup)

    Public DisplayMode As TortenixScheduleDiary.DisplayModeEnum

    ''' <summary>
    ''' Venue mode: times, duration and key come from the venue booking.
    ''' </summary>
    Public Sub New(ByVal tblDiaryVenue As tblDiaryVenue, ByVal tblActivityPlan As tblActivityPlan, ByVal htVenueRoom As Hashtable)
        m_tblActivityPlan = tblActivityPlan
        m_tblDiaryVenue = tblDiaryVenue
        m_htVenueRoom = htVenueRoom

        DisplayMode = TortenixScheduleDiary.DisplayModeEnum.Venue
    End Sub

    ''' <summary>
    ''' Teacher mode: times and duration come from the teacher booking. Its venue booking is kept
    ''' too, so room, subject and teacher list still work.
    ''' </summary>
    Public Sub New(ByVal tblDiaryUser As tblDiaryUser, ByVal tblActivityPlan As tblActivityPlan, ByVal htVenueRoom As Hashtable)

        m_tblActivityPlan = tblActivityPlan
        m_tblDiaryUser = tblDiaryUser
        m_tblDiaryVenue = tblDiaryUser.tblDiaryVenue
        m_htVenueRoom = htVenueRoom

        DisplayMode = TortenixScheduleDiary.DisplayModeEnum.Teacher

    End Sub

    Public ReadOnly Property tblDiaryVenue As tblDiaryVenue
        Get
            Return m_tblDiaryVenue
        End Get
    End Property

    Public ReadOnly Property tblDiaryUser As tblDiaryUser
        Get
            Return m_tblDiaryUser
        End Get
    End Property

    Public ReadOnly Property DataKey As Object
        Get
            ' The key identifies the row for the current mode, so the two modes never share key
            ' values.
            If DisplayMode = TortenixScheduleDiary.DisplayModeEnum.Teacher Then
                Return tblDiaryUser.DiaryUserId
            Else
                Return tblDiaryVenue.DiaryVenueId
            End If
        End Get
    End Property

    Public ReadOnly Property Subject As String
        Get
            If DisplayMode = TortenixScheduleDiary.DisplayModeEnum.Teacher Then
                ' Teacher mode leads with the venue, e.g. "Venue Room Plan"; venue mode gives
                ' "Plan Room". A room missing from the lookup table formats as empty.
                If m_tblDiaryVenue.VenueRoom.HasValue Then
                    Return String.Format("{0} {1} {2}", VenueDsc, m_htVenueRoom(m_tblDiaryVenue.VenueRoom), m_tblActivityPlan.ActivityPlanDsc)
                Else
                    Return String.Format("{0} {1}", VenueDsc, m_tblActivityPlan.ActivityPlanDsc)
                End If
            Else
                If m_tblDiaryVenue.VenueRoom.HasValue Then
                    Return String.Format("{0} {1}", m_tblActivityPlan.ActivityPlanDsc, m_htVenueRoom(m_tblDiaryVenue.VenueRoom))
                Else
                    Return String.Format("{0}", m_tblActivityPlan.ActivityPlanDsc)
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Duration As String
        Get
            If DisplayMode = TortenixScheduleDiary.DisplayModeEnum.Teacher Then
                ' Duration is stored in minutes: 90 shows as "1:30", 45 as "0:45".
                Return String.Format("{0}:{1}", Format(m_tblDiaryUser.Duration \ 60, "0"), Format(m_tblDiaryUser.Duration Mod 60, "00"))
            Else
                Return String.Format("{0}:{1}", Format(m_tblDiaryVenue.Duration \ 60, "0"), Format(m_tblDiaryVenue.Duration Mod 60, "00"))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Taken from the activity plan, not from the diary booking.
    ''' </summary>
    Public ReadOnly Property VenueID As Nullable(Of Guid)
        Get
            Return m_tblActivityPlan.VenueContactID
        End Get

    End Property

    Public ReadOnly Property VenueRoom As Nullable(Of Guid)
        Get
            Return m_tblDiaryVenue.VenueRoom
        End Get

    End Property

    Public ReadOnly Property VenueRoomDsc As String
        Get
            If VenueRoom.HasValue Then
                Return m_htVenueRoom.Item(VenueRoom)
            Else
                ' No room gives an empty string, not Nothing.
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property VenueDsc As String
        Get
            Return m_tblActivityPlan.VenueDsc
        End Get

    End Property

    Public ReadOnly Property ActivityPlanDsc As String
        Get
            Return m_tblActivityPlan.ActivityPlanDsc
        End Get

    End Property

    Public Property OrgStartDateTime As Date
        Get
            If DisplayMode = TortenixScheduleDiary.DisplayModeEnum.Teacher Then
                Return m_tblDiaryUser.OrgStartDateTime
            Else
                Return m_tblDiaryVenue.OrgStartDateTime
            End If
        End Get
        Set(value As Date)
            ' Only the booking for the current mode is written; in teacher mode the venue booking
            ' keeps its times.
            If DisplayMode = TortenixScheduleDiary.DisplayModeEnum.Teacher Then
                m_tblDiaryUser.OrgStartDateTime = value
            Else
                m_tblDiaryVenue.OrgStartDateTime = value
            End If
        End Set
    End Property

    Public Property StartDateTime As Date
        Get
            If DisplayMode = TortenixScheduleDiary.DisplayModeEnum.Teacher Then
                Return m_tblDiaryUser.StartDateTime
            Else
                Return m_tblDiaryVenue.StartDateTime
            End If
        End Get
        Set(value As Date)
            If DisplayMode = TortenixScheduleDiary.DisplayModeEnum.Teacher Then
                m_tblDiaryUser.StartDateTime = value
            Else
                m_tblDiaryVenue.StartDateTime = value
            End If
        End Set
    End Property


    Public Property EndDateTime As DateTime
        Get
            If DisplayMode = TortenixScheduleDiary.DisplayModeEnum.Teacher Then
                Return m_tblDiaryUser.EndDateTime
            Else
                Return m_tblDiaryVenue.EndDateTime
            End If
        End Get
        Set(value As Date)
            If DisplayMode = TortenixScheduleDiary.DisplayModeEnum.Teacher Then
                ' The end is stored as minutes after the current start, so set StartDateTime
                ' first. For example, a start of 09:00 and an end of 10:30 store 90.
                m_tblDiaryUser.Duration = DateDiff(DateInterval.Minute, m_tblDiaryUser.StartDateTime, value)
            Else
                m_tblDiaryVenue.Duration = DateDiff(DateInterval.Minute, m_tblDiaryVenue.StartDateTime, value)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherIDList As List(Of Guid)
        Get
            ' Taken from the venue booking, so teacher mode also lists the other teachers on it.
            Return m_tblDiaryVenue.tblDiaryUsers.Select(Function(O) O.ContactId).ToList
        End Get
    End Property

    Public ReadOnly Property HasConflicts As Boolean
        Get
            If DisplayMode = TortenixScheduleDiary.DisplayModeEnum.Teacher Then
                ' This reads as (Count = 0) = False, which is true when any conflict exists.
                If tblDiaryUser.ConflictingDiaryUserList.Count = 0 = False Then
                    Return True
                End If
            Else
                If tblDiaryVenue.ConflictingDiaryVenueList.Count = 0 = False Then
                    Return True
                Else
                    ' A venue booking also counts as clashing when any teacher booked on it has a
                    ' clash.
                    For Each oDiaryUser In tblDiaryVenue.tblDiaryUsers
                        If oDiaryUser.ConflictingDiaryUserList.Count = 0 = False Then
                            Return True
                        End If
                    Next

                End If
            End If

            Return False
        End Get
    End Property
End Class
