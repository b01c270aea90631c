' Loads the current adverts for a contact category from the server and turns each returned model
' into an Advert_SelectCurrentViewModel owned by this collection. GetItemsAsync fetches the list
' through AdvertProxy, then hands the reply to LoadListAsync, which optionally clears VmList,
' initialises one view model per model in reply order, and refreshes the collection. The _ColLabel
' properties supply column headings, each preferring a user-defined label and otherwise falling
' back to a language string with an English default.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class Advert_SelectCurrentViewModelCollection
    Inherits ListBaseViewModelCollection(Of Advert_SelectCurrentViewModel)

    Public Sub New()

        ' Both constructors set their own flags before calling InitialiseViewModel last, so
        ' initialisation sees those values.
        IsDependancyViewModel = False
        InitialiseViewModel()

    End Sub

    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)

        ' Root and parent must be set before InitialiseViewModel runs.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        ComplexViewModel = False
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Returns a new view model built with this collection as its first argument and the given
    ''' model attached; nothing here adds it to VmList.
    ''' </summary>
    Public Function Add(ByVal Advert_SelectCurrentModel As Advert_SelectCurrentModel) As Advert_SelectCurrentViewModel

        Return New Advert_SelectCurrentViewModel(Me, True) With {.ItemModel = Advert_SelectCurrentModel}

    End Function

    Public ReadOnly Property AdvertDetail_ColLabel As String
        Get

            ' UserGetLabelDsc fills label when a user-defined heading exists and returns True; for
            ' example, with no user heading for "AdvertDsc", the next property falls back to the
            ' language string, defaulting to "Advert".
            Dim label As String = ""
            If Not UserGetLabelDsc("AdvertDetail", label) Then
                label = XperiosLanguage.GetLanguageString("AdvertDetail", "Advert Detail")
            End If
            Return label

        End Get
    End Property

    Public ReadOnly Property AdvertDsc_ColLabel As String
        Get

            Dim label As String = ""
            If Not UserGetLabelDsc("AdvertDsc", label) Then
                label = XperiosLanguage.GetLanguageString("AdvertDsc", "Advert")
            End If
            Return label

        End Get
    End Property

    Public ReadOnly Property AdvertID_ColLabel As String
        Get

            Dim label As String = ""
            If Not UserGetLabelDsc("AdvertID", label) Then
                label = XperiosLanguage.GetLanguageString("AdvertID", "Advert ID")
            End If
            Return label

        End Get
    End Property

    Public ReadOnly Property AdvertTitle_ColLabel As String
        Get

            Dim label As String = ""
            If Not UserGetLabelDsc("AdvertTitle", label) Then
                label = XperiosLanguage.GetLanguageString("AdvertTitle", "Advert Title")
            End If
            Return label

        End Get
    End Property

    Public ReadOnly Property AdvertType_ColLabel As String
        Get

            Dim label As String = ""
            If Not UserGetLabelDsc("AdvertType", label) Then
                label = XperiosLanguage.GetLanguageString("AdvertType", "Advert Type")
            End If
            Return label

        End Get
    End Property

    Public ReadOnly Property Archive_ColLabel As String
        Get

            Dim label As String = ""
            If Not UserGetLabelDsc("Archive", label) Then
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return label

        End Get
    End Property

    Public ReadOnly Property ContactCategory_ColLabel As String
        Get

            Dim label As String = ""
            If Not UserGetLabelDsc("ContactCategory", label) Then
                label = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return label

        End Get
    End Property

    Public ReadOnly Property ExpiresDate_ColLabel As String
        Get

            Dim label As String = ""
            If Not UserGetLabelDsc("ExpiresDate", label) Then
                label = XperiosLanguage.GetLanguageString("ExpiresDate", "Expires Date")
            End If
            Return label

        End Get
    End Property

    Public ReadOnly Property Link_ColLabel As String
        Get

            Dim label As String = ""
            If Not UserGetLabelDsc("Link", label) Then
                label = XperiosLanguage.GetLanguageString("Link", "Link")
            End If
            Return label

        End Get
    End Property

    Public ReadOnly Property PictureContent_ColLabel As String
        Get

            Dim label As String = ""
            If Not UserGetLabelDsc("PictureContent", label) Then
                label = XperiosLanguage.GetLanguageString("PictureContent", "Picture Content")
            End If
            Return label

        End Get
    End Property

    ''' <summary>
    ''' ClearList defaults to False, so repeated calls append to the existing items unless the
    ''' caller asks for a clear.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal ContactCategory As Integer, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Advert_SelectCurrentModel))

        ' The proxy is built from UseMaster and a fixed False, and the query is filtered only by
        ' ContactCategory.
        Dim ServerReply = Await (New AdvertProxy(UseMaster, False)).SelectCurrentAsync(ContactCategory)
        Await LoadListAsync(ServerReply, ClearList)
        ' The reply is returned whether or not it succeeded, so callers can check Success
        ' themselves.
        Return ServerReply

    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Advert_SelectCurrentModel), ByVal ClearList As Boolean) As Task

        If ServerReply.Success Then

            ' The list is cleared only after a successful reply, so a failed fetch keeps the old
            ' items.
            If ClearList Then Me.VmList.Clear()

            For Each Item In ServerReply.ModelList

                ' Items are initialised one at a time in ModelList order, each awaiting its own
                ' data load before the next starts; no explicit VmList.Add occurs here, and each
                ' view model receives this collection as its first constructor argument.
                Await (New Advert_SelectCurrentViewModel(Me, True) With {.ItemModel = Item}).InitialiseDataloadAsync()

            Next

            ' The change notification for VmList is raised only on success.
            RaisePropertyChanged(NameOf(Me.VmList))

        End If

        ' The reset refresh runs on every call, including when the server reply failed.
        RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.Reset)

    End Function

End Class
