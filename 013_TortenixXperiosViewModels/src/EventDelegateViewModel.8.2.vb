' Decides when the VAT fields of EventDelegateViewModel are shown, formats the VAT value, and
' turns the Bursary1, Bursary2 and Booker IDs into lookup view models. Each visibility getter asks
' UserCodeCheckVisibility first and falls back to ViewMode only when it answers Default. The
' bursary lookups are searched synchronously in a lookup list held by ParentCollection, or by this
' view model when it has none, and the result is cached in a private field. The Booker contact is
' instead loaded by a background call. Setting any lookup property writes its ID back and marks
' the collection, or this item when detached, as modified.
#If netmaui = True Then
Imports System.Net.Http.Json
Imports System
Imports System.Threading.Tasks
#Else
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.ComponentModel
#End If
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class EventDelegateViewModel

#Region "Properties"


    Public Overrides ReadOnly Property VATRate_Visible As Boolean
        Get
            ' Hidden hides the field, ReadOnly still shows it, and Default defers to ViewMode. Any
            ' other answer hides it.
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' In view mode a rate of 0 hides the field and 20 shows it. Every
                            ' other view mode shows the field whatever its value.
                            If VATRate = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim PropertyDsc As String = ""
            ' UserGetFormattedValue can supply the text through its ByRef argument. When it
            ' returns False, the value is formatted as currency in the current culture, so 12.5
            ' under en-GB gives "£12.50".
            If Not UserGetFormattedValue("VATValue", PropertyDsc) Then PropertyDsc = String.Format("{0:c}", VATValue)
            Return PropertyDsc
        End Get
    End Property



    Public Overrides ReadOnly Property VATValue_Visible As Boolean
        Get
            ' Same rules as VATRate_Visible, but view mode tests VATValue for zero.
            Select Case UserCodeCheckVisibility("VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If VATValue = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region










#Region "Lookups Loading"



#End Region

#Region "Lookup Handlers"
#Region "Lookup Handlers: Bursary"

    ''' <summary>
    ''' Holds the last bursary resolved for Bursary1. Each get compares its ID with Bursary1 before
    ''' reusing it.
    ''' </summary>
    Private m_Bursary1_BursaryLK As LKBursaryViewModel

    Public Property Bursary1_BursaryLK As LKBursaryViewModel
        Get
            If Bursary1.HasValue Then
                ' When this row belongs to a collection owned by a BursaryViewModel, that owner's
                ' own lookup is returned without comparing its ID to Bursary1.
                If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection?.ParentUpdateableViewModel.GetType Is GetType(BursaryViewModel) Then
                    Return DirectCast(ParentCollection.ParentUpdateableViewModel, BursaryViewModel).LKBursaryViewModel
                Else
                    ' If whichever list would be searched is Nothing, the result is Nothing even
                    ' when a cached item exists.
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then Return Nothing
                    If ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then Return Nothing
                    ' The list is rescanned only when the cache is empty or holds a different ID.
                    ' The scan is linear and the first matching ID wins.
                    If m_Bursary1_BursaryLK Is Nothing OrElse m_Bursary1_BursaryLK.ID <> Bursary1 Then
                        If ParentCollection IsNot Nothing Then
                            For Each LKItem In ParentCollection.BursaryLK
                                If LKItem.ID = Bursary1 Then
                                    m_Bursary1_BursaryLK = LKItem
                                    Exit For
                                End If
                            Next
                        Else
                            For Each LKItem In BursaryLK
                                If LKItem.ID = Bursary1 Then
                                    m_Bursary1_BursaryLK = LKItem
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_Bursary1_BursaryLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBursaryViewModel)
            ' Assigning Nothing only clears the cache and leaves Bursary1 as it was, so the next
            ' get searches the list again.
            m_Bursary1_BursaryLK = value
            If m_Bursary1_BursaryLK IsNot Nothing Then
                ' Or evaluates both sides. When Bursary1 is Nothing the comparison yields Nothing,
                ' and the Is Nothing test makes the whole condition True. For example, Nothing and
                ' ID 7 gives Nothing Or True, which is True.
                If Bursary1 <> m_Bursary1_BursaryLK.ID Or Bursary1 Is Nothing Then
                    Bursary1 = m_Bursary1_BursaryLK.ID
                    ' An attached item flags its ParentCollection as modified, while a detached
                    ' item flags itself.
                    If Attached Then ParentCollection.Modified = True Else Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Bursary1_DisplayName As String
        Get
            ' The designer gets a fixed placeholder so no lookup is attempted at design time.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim Item = Bursary1_BursaryLK
            If Item Is Nothing Then Return Nothing
            Return Item.DisplayName
        End Get
    End Property




    ''' <summary>
    ''' Reports the Archive flag of the resolved bursary, and False when no bursary resolves or at
    ''' design time.
    ''' </summary>
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary1_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim Item = Bursary1_BursaryLK
            If Item Is Nothing Then Return False
            Return Item.Archive
        End Get
    End Property



    Private m_Bursary2_BursaryLK As LKBursaryViewModel

    ''' <summary>
    ''' Resolves Bursary2 exactly as Bursary1_BursaryLK does, but keeps its own cache so the two
    ''' bursaries never overwrite each other.
    ''' </summary>
    Public Property Bursary2_BursaryLK As LKBursaryViewModel
        Get
            If Bursary2.HasValue Then
                If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection?.ParentUpdateableViewModel.GetType Is GetType(BursaryViewModel) Then
                    Return DirectCast(ParentCollection.ParentUpdateableViewModel, BursaryViewModel).LKBursaryViewModel
                Else
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then Return Nothing
                    If ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then Return Nothing
                    If m_Bursary2_BursaryLK Is Nothing OrElse m_Bursary2_BursaryLK.ID <> Bursary2 Then
                        If ParentCollection IsNot Nothing Then
                            For Each LKItem In ParentCollection.BursaryLK
                                If LKItem.ID = Bursary2 Then
                                    m_Bursary2_BursaryLK = LKItem
                                    Exit For
                                End If
                            Next
                        Else
                            For Each LKItem In BursaryLK
                                If LKItem.ID = Bursary2 Then
                                    m_Bursary2_BursaryLK = LKItem
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_Bursary2_BursaryLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBursaryViewModel)
            ' As with Bursary1, assigning Nothing clears only this cache and leaves Bursary2
            ' unchanged.
            m_Bursary2_BursaryLK = value
            If m_Bursary2_BursaryLK IsNot Nothing Then
                ' The Or evaluation behaves as for Bursary1: a Bursary2 of Nothing still takes the
                ' new ID.
                If Bursary2 <> m_Bursary2_BursaryLK.ID Or Bursary2 Is Nothing Then
                    Bursary2 = m_Bursary2_BursaryLK.ID
                    If Attached Then ParentCollection.Modified = True Else Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Bursary2_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim Item = Bursary2_BursaryLK
            If Item Is Nothing Then Return Nothing
            Return Item.DisplayName
        End Get
    End Property




    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim Item = Bursary2_BursaryLK
            If Item Is Nothing Then Return False
            Return Item.Archive
        End Get
    End Property



#End Region

#Region "Lookup Handlers: Contact"


    ''' <summary>
    ''' Holds the Booker contact, filled here by the setter and expected to be filled by the load
    ''' that the getter starts.
    ''' </summary>
    Private m_Booker_ContactLK As LKContactViewModel

    Public Property Booker_ContactLK As LKContactViewModel
        Get
            If Booker.HasValue Then
                If m_Booker_ContactLK Is Nothing OrElse m_Booker_ContactLK.ID <> Booker Then
                    ' The getter does not wait. It starts EnsureBooker_ContactLKLoadedAsync on the
                    ' thread pool and returns the current cache, which may be Nothing or a contact
                    ' for an earlier ID. Every get while the IDs differ starts another task.
                    Task.Run(Function() EnsureBooker_ContactLKLoadedAsync())
                End If
            Else
                ' With no Booker ID, the cached contact is dropped so a stale name is not shown.
                m_Booker_ContactLK = Nothing
            End If
            Return m_Booker_ContactLK
        End Get
        Set(value As LKContactViewModel)
            m_Booker_ContactLK = value
            If m_Booker_ContactLK IsNot Nothing Then
                ' The Or handling matches the bursary setters, so a Booker of Nothing takes the
                ' contact's ID.
                If Booker <> m_Booker_ContactLK.ID Or Booker Is Nothing Then
                    Booker = m_Booker_ContactLK.ID
                    If Attached Then ParentCollection.Modified = True Else Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Booker_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' This can read Nothing while the background load is still running, so the display
            ' name is then Nothing.
            Dim Item = Booker_ContactLK
            If Item Is Nothing Then Return Nothing
            Return Item.DisplayName
        End Get
    End Property








#End Region 'Contact

#End Region 'Lookup Handlers

End Class
