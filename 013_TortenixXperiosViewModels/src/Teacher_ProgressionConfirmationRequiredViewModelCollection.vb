' Loads the records for one teacher that need progression confirmation and exposes them as a list
' of item view models, with column captions for displaying that list. GetItemsAsync fetches the
' records through TeacherProxy and passes the reply to LoadListAsync. On success, LoadListAsync
' rebuilds VmList and wraps each model in its own item view model. Each caption property first
' tries a user-defined label and otherwise falls back to the language lookup with an English
' default. The constructors choose between a standalone collection and one attached to a root and
' parent view model.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy

Public Class Teacher_ProgressionConfirmationRequiredViewModelCollection
    Inherits ListBaseViewModelCollection(Of Teacher_ProgressionConfirmationRequiredViewModel)
    ''' <summary>
    ''' Constructor. Creates Object without Parent
    ''' </summary>
    Public Sub New()
        ' A standalone collection is marked as not a dependency view model, and it gets no root or
        ' parent.
        Me.IsDependancyViewModel = False
        Me.InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Constructor. Creates object with Root and Parent
    ''' </summary>
    ''' <param name="RootViewModel">Root Object</param>
    ''' <param name="ParentViewModel">Parent Object</param>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)

        ' The root and parent are assigned before InitialiseViewModel, so initialisation runs with
        ' both already set.
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False
        Me.InitialiseViewModel()

    End Sub
    ''' <summary>
    ''' Only constructs one item view model with this collection as its owner and sets its
    ''' ItemModel. Unlike LoadListAsync, it does not await InitialiseDataloadAsync, so the caller
    ''' must start any data load.
    ''' </summary>
    Public Overloads Function Add(Teacher_ProgressionConfirmationRequiredModel As Teacher_ProgressionConfirmationRequiredModel) As Teacher_ProgressionConfirmationRequiredViewModel

        Dim m_ListItem As Teacher_ProgressionConfirmationRequiredViewModel
        m_ListItem = New Teacher_ProgressionConfirmationRequiredViewModel(Me, True) With {.ItemModel = Teacher_ProgressionConfirmationRequiredModel}
        Return m_ListItem

    End Function

#Region " Language Code "
    Public ReadOnly Property ActivityDsc_ColLabel As String
        Get
            Dim m_Lbl As String = ""
            ' UserGetLabelDsc writes into m_Lbl by reference and returns True when a user label
            ' exists. Only when it returns False is the language string for the same key used,
            ' with "Activity" as the default text. Every caption property below follows this same
            ' pattern with its own key.
            If Me.UserGetLabelDsc("ActivityDsc", m_Lbl) = False Then
                m_Lbl = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return m_Lbl
        End Get
    End Property
    Public ReadOnly Property ActivityID_ColLabel As String
        Get
            Dim m_Lbl As String = ""
            If Me.UserGetLabelDsc("ActivityID", m_Lbl) = False Then
                m_Lbl = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
            End If
            Return m_Lbl
        End Get
    End Property
    Public ReadOnly Property ActivityPlanType_ColLabel As String
        Get
            Dim m_Lbl As String = ""
            If Me.UserGetLabelDsc("ActivityPlanType", m_Lbl) = False Then
                m_Lbl = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return m_Lbl
        End Get
    End Property
    Public ReadOnly Property ContactName_ColLabel As String
        Get
            Dim m_Lbl As String = ""
            If Me.UserGetLabelDsc("ContactName", m_Lbl) = False Then
                m_Lbl = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return m_Lbl
        End Get
    End Property
    Public ReadOnly Property Duration_ColLabel As String
        Get
            Dim m_Lbl As String = ""
            If Me.UserGetLabelDsc("Duration", m_Lbl) = False Then
                m_Lbl = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return m_Lbl
        End Get
    End Property
    Public ReadOnly Property FirstName_ColLabel As String
        Get
            Dim m_Lbl As String = ""
            If Me.UserGetLabelDsc("FirstName", m_Lbl) = False Then
                m_Lbl = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return m_Lbl
        End Get
    End Property
    Public ReadOnly Property LastName_ColLabel As String
        Get
            Dim m_Lbl As String = ""
            If Me.UserGetLabelDsc("LastName", m_Lbl) = False Then
                m_Lbl = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return m_Lbl
        End Get
    End Property
    Public ReadOnly Property PupilSchoolYear_ColLabel As String
        Get
            Dim m_Lbl As String = ""
            If Me.UserGetLabelDsc("PupilSchoolYear", m_Lbl) = False Then
                m_Lbl = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            End If
            Return m_Lbl
        End Get
    End Property
    Public ReadOnly Property SchoolYearTo_ColLabel As String
        Get
            Dim m_Lbl As String = ""
            If Me.UserGetLabelDsc("SchoolYearTo", m_Lbl) = False Then
                m_Lbl = XperiosLanguage.GetLanguageString("SchoolYearTo", "School Year To")
            End If
            Return m_Lbl
        End Get
    End Property
    Public ReadOnly Property ServiceTypeCategory_ColLabel As String
        Get
            Dim m_Lbl As String = ""
            If Me.UserGetLabelDsc("ServiceTypeCategory", m_Lbl) = False Then
                m_Lbl = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return m_Lbl
        End Get
    End Property
#End Region
    Public Async Function GetItemsAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of Teacher_ProgressionConfirmationRequiredModel))
        ' The reply is returned to the caller even when Success is False, so the caller can
        ' inspect the failure after LoadListAsync has run.
        Dim m_ServerReply = Await New TeacherProxy(Me.UseMaster, False).ProgressionConfirmationRequiredAsync(TeacherID)
        Await Me.LoadListAsync(m_ServerReply)

        Return m_ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Teacher_ProgressionConfirmationRequiredModel)) As Task
        ' A failed reply leaves VmList exactly as it was, but the refresh at the end still runs.
        If ServerReply.Success = True Then
            ' Clearing first means repeated calls replace the previous teacher's items instead of
            ' adding to them.
            Me.VmList.Clear()

            For Each Itm In ServerReply.ModelList
                ' The new item is not added to VmList in this method; it is created with this
                ' collection as owner. Each item's data load is awaited in turn, so items
                ' initialise one at a time in the order of the reply.
                Await New Teacher_ProgressionConfirmationRequiredViewModel(Me, True) With {.ItemModel = Itm}.InitialiseDataloadAsync
            Next
            ' A single change notification after the loop, rather than one per item, tells
            ' bindings that the whole list was rebuilt.
            Me.RaisePropertyChanged(NameOf(Me.VmList))
        End If
        ' Runs whether the load succeeded or not, and makes the first record current.
        Me.RefreshCollectionList(SetCurrentRecordEnum.Call_SetCurrentRecordWithFirst)

    End Function
End Class
