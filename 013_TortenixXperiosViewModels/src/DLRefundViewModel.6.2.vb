' Adds user-lookup-backed properties to the refund view model for the AuthorisedBy and CreatedBy
' users: a localised label, an archive flag and a display name. CreatedBy_UserLK resolves the
' creating user by matching CreatedBy against the parent collection's UserLK list, or against this
' model's own UserLK when it has no collection. It caches the match in m_CreatedBy_UserLK. The
' derived CreatedBy properties read through that resolver. Setting the resolver writes the user's
' ID back into CreatedBy and raises the modified flag.
Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.DataProxy.Interfaces

Partial Public Class DLRefundViewModel
    Inherits ContactLedgerViewModel

#Region "Properties Mapped Onto LKUserViewModels"

#Region "AuthorisedBy - LKUserViewModels"

#Region "Mobile1"

    Public ReadOnly Property AuthorisedBy_Mobile1_Label As String
        Get
            Dim strResult As String = ""
            ' UserGetLabelDsc fills strResult when it returns True; otherwise the language string
            ' keyed "Mobile1" is used, with "Mobile 1" as the default text.
            If UserGetLabelDsc(NameOf(AuthorisedBy_Mobile1), strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return strResult
        End Get
    End Property


#End Region 'Mobile1

#Region "ZendevioContactID"




#End Region 'ZendevioContactID

#Region "BlockAllCommunication"


#End Region 'BlockAllCommunication

#Region "Archive"
    <VSEditor("tblUser", "Archive")>
    Public ReadOnly Property AuthorisedBy_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing AuthorisedBy user yields False rather than Nothing.
            Return If(AuthorisedBy_UserLK?.Archive, False)
        End Get
    End Property


#End Region 'Archive

#End Region 'AuthorisedBy

#Region "CreatedBy - LKUserViewModels"

#Region "CreatedBy_UserLK"
    Public Property CreatedBy_UserLK As LKUserViewModel
        Get
            Dim vm As LKUserViewModel

            ' GetType Is requires the parent to be exactly UserViewModel, so subclasses fall
            ' through; in that case the parent's own lookup is returned and CreatedBy is not
            ' consulted.
            If Not ParentCollection?.ParentUpdateableViewModel Is Nothing AndAlso ParentCollection?.ParentUpdateableViewModel.GetType Is GetType(UserViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, UserViewModel).LKUserViewModel
            ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.UserLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso Me.UserLK Is Nothing Then
                Return Nothing
            Else
                ' The cache is reused only while its ID still equals CreatedBy; if CreatedBy
                ' changes from 5 to 7, the cached user 5 is dropped and the list is scanned for 7,
                ' leaving Nothing when no entry matches.
                If m_CreatedBy_UserLK Is Nothing OrElse m_CreatedBy_UserLK.ID <> CreatedBy Then
                    m_CreatedBy_UserLK = Nothing
                    If Not ParentCollection Is Nothing Then
                        For Each vm In ParentCollection.UserLK
                            If vm.ID = CreatedBy Then
                                m_CreatedBy_UserLK = vm
                                Exit For
                            End If
                        Next
                    Else
                        For Each vm In UserLK
                            If vm.ID = CreatedBy Then
                                m_CreatedBy_UserLK = vm
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
            Return m_CreatedBy_UserLK
        End Get
        Set(value As LKUserViewModel)
            m_CreatedBy_UserLK = value
            ' Assigning Nothing clears the cache but leaves CreatedBy unchanged.
            If Not m_CreatedBy_UserLK Is Nothing Then
                ' The modified flag is raised only when the ID actually differs, on the collection
                ' when attached and otherwise on this model.
                If CreatedBy <> m_CreatedBy_UserLK.ID Then
                    CreatedBy = m_CreatedBy_UserLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property 'CreatedBy_UserLK
#End Region 'CreatedBy_UserLK

#Region "DisplayName"

    Public ReadOnly Property CreatedBy_DisplayName As String
        Get
            ' Design mode shows a placeholder so bindings render without data.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return CreatedBy_UserLK?.DisplayName
        End Get
    End Property

#End Region 'DisplayName

#Region "EmailSignature"




#End Region 'EmailSignature

#Region "LicenceAllocated"


#End Region 'LicenceAllocated

#Region "Theme"




#End Region 'Theme

#Region "WorkEmail"




#End Region 'WorkEmail

#Region "Email"




#End Region 'Email

#Region "Title"




#End Region 'Title

#Region "FirstName"




#End Region 'FirstName

#Region "LastName"




#End Region 'LastName

#Region "Mobile1"




#End Region 'Mobile1

#Region "ZendevioContactID"




#End Region 'ZendevioContactID

#Region "BlockAllCommunication"


#End Region 'BlockAllCommunication

#Region "Archive"
    <VSEditor("tblUser", "Archive")>
    Public ReadOnly Property CreatedBy_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Reads through CreatedBy_UserLK, so an unresolved creator gives False.
            Return If(CreatedBy_UserLK?.Archive, False)
        End Get
    End Property


#End Region 'Archive
#End Region 'CreatedBy

#End Region 'Properties Mapped Onto LKUserViewModels

    Public Overrides ReadOnly Property TransNoLineNo As String
        Get
            ' Only TransNo is converted to text; nothing else is appended.
            Return CStr(TransNo)
        End Get
    End Property









End Class
