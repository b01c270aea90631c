' Handles toolbar commands for a teacher record that switch live access on or off. Enabling access
' links the teacher's contact to a directory account through ZendevioADProxy. It first looks the
' contact's email up among live users, then among data-only entries, and creates a new account
' only when neither lookup finds one. The found or created account is stored on ContactViewModel
' as ZendevioContactModel and ZendevioContactID, which the later steps test, and the record is
' saved and the toolbar refreshed afterwards.
Imports Zendevio.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Zendevio.Models
Imports Tortenix.Core.ViewModels

Partial Public Class TeacherViewModel
    Inherits RecordCardBaseViewModel(Of TeacherModel)
    Implements IContactTypeViewModel

    ''' <summary>
    ''' The two access commands are handled here and reply success at once; every other command goes
    ''' to the base class. EnableAccess is started without being awaited, so the reply can return
    ''' before its lookups, account creation and save have finished.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As String) As Task(Of Tortenix.Xperios.Core.CommandReplyContext)
        Dim bob As String
        bob = Param
        Select Case bob
            Case "EnableLiveAccess"
                EnableAccess()
                Return New CommandReplyContext(True)
            Case "DisableLiveAccess"
                DisableAccess()
                Return New CommandReplyContext(True)
            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select

    End Function

    ''' <summary>
    ''' Any error message is shown to the user and the method returns early, so callers get no
    ''' result back.
    ''' </summary>
    Private Async Sub EnableAccess()
        Dim aduserID As String
        Dim tempPassWord As Boolean
        Dim Replace As String
        Dim Result As ServerModelListReplyContext(Of ZendevioContactModel)
        Dim Result1 As ServerModelListReplyContext(Of ZendevioContactModel)
        Dim email As String
        Dim list As List(Of SignInNames)
        Dim signIn As SignInNames
        Dim contactServerResponse As ServerModelReplyContext(Of ZendevioContactModel)
        Dim reply As ServerReplyContext


        ' Nothing happens unless UpdateRequired() returns True.
        If Not UpdateRequired() Then Return
        aduserID = ""
        tempPassWord = False
        Replace = "{TeacherName}|{WebPortalAddress}|{BusinessName}|{Login}|{PWord}"
        ' Lookup and creation run only when no directory id is linked yet. If a contact is already
        ' linked, the method goes straight to the save step.
        If Not ContactViewModel.ZendevioContactID.HasValue Then
            If ContactViewModel.Email = "" And ContactViewModel.Email = "" Then
                DisplayErrorMessage("Enable Access", "Teacher must have a Business or Private email address before Access can be granted")
                Return
            End If

            Using AuthDP As New ZendevioADProxy()
                If ContactViewModel.Email <> "" Then
                    ' A failed live-user lookup shows its message but does not stop the method.
                    ' ZendevioContactModel is still empty after it, so the data-only lookup below
                    ' still runs.
                    Result = Await AuthDP.GetUserBySignInAsync(ContactViewModel.Email, ZendevioEnums.ZendevioContactReadEnum.LiveUsersOnly)
                    If Result.Success Then
                        If Result.ModelList.Count > 0 Then
                            ' When several users match the sign-in, only the first one returned is
                            ' used.
                            ContactViewModel.ZendevioContactModel = Result.ModelList(0)
                            ContactViewModel.ZendevioContactID = ContactViewModel.ZendevioContactModel.ZendevioID
                        End If
                    Else
                        DisplayErrorMessage("Get Live Access", Result.ErrorContext.Message)
                    End If
                End If
                ' This second lookup runs only if the first found no match or failed.
                If ContactViewModel.ZendevioContactModel Is Nothing Then
                    If ContactViewModel.Email <> "" Then
                        Result1 = Await AuthDP.GetUserBySignInAsync(ContactViewModel.Email, ZendevioEnums.ZendevioContactReadEnum.DataOnly)
                        If Result1.Success Then
                            If Result1.ModelList.Count > 0 Then
                                ContactViewModel.ZendevioContactModel = Result1.ModelList(0)
                                ContactViewModel.ZendevioContactID = ContactViewModel.ZendevioContactModel.ZendevioID
                            End If
                        Else
                            DisplayErrorMessage("Get Live Access", Result1.ErrorContext.Message)
                        End If
                    End If
                End If
                ' Reaching this point means both lookups found nothing, so a new account is built
                ' from the contact's name, address and phone fields. The sign-in name is the email
                ' address. The password is the result of GeneratePassword(8) with "!" appended.
                If ContactViewModel.ZendevioContactModel Is Nothing Then
                    aduserID = GeneratePassword(8) & "!"
                    email = ContactViewModel.Email
                    If email = "" Then email = ContactViewModel.Email
                    ContactViewModel.ZendevioContactModel = New ZendevioContactModel With {
                            .ZendevioID = Guid.NewGuid,
                            .UserPrincipalName = ContactViewModel.Email,
                            .DisplayName = FullName,
                            .GivenName = ContactViewModel.FirstName,
                            .Surname = ContactViewModel.LastName,
                            .StreetAddress = ContactViewModel.AddressLine1,
                            .City = ContactViewModel.Town,
                            .State = ContactViewModel.County,
                            .PostalCode = ContactViewModel.PostCode,
                            .UserType = "",
                            .Title = ContactViewModel.Title,
                            .Landline = ContactViewModel.LandLine1,
                            .DOB = Nothing,
                            .Mobile = ContactViewModel.Mobile1,
                            .Addressline2 = ContactViewModel.AddressLine2,
                            .Password = aduserID,
                            .ZendevioRole = 0,
                            .Valid = True,
                            .SignInNamesList = New List(Of SignInNames) From {
                                New SignInNames With {.Type = "emailAddress", .Value = email}
                            }
                        }
                    ' The model the server returns replaces the local one, so the stored
                    ' ZendevioID is the server's value and not the locally generated Guid. If
                    ' creation fails, the method returns before saving.
                    contactServerResponse = Await AuthDP.CreateUserAsync(ContactViewModel.ZendevioContactModel, True)
                    If Not contactServerResponse.Success Then
                        DisplayErrorMessage("Create Zendevio Account", contactServerResponse.ErrorContext.Message)
                        Return
                    Else
                        ContactViewModel.ZendevioContactModel = contactServerResponse.Model
                        tempPassWord = True
                        ContactViewModel.ZendevioContactID = ContactViewModel.ZendevioContactModel.ZendevioID
                    End If
                End If
            End Using
        End If

        ' The record is saved only when Modified is set. A failed save shows its error and skips
        ' the toolbar refresh.
        If Modified Then
            reply = Await Save()
            If Not reply.Success Then
                DisplayErrorMessage("Update Teacher", reply.ErrorContext)
                Return
            End If
        End If
        ' This also runs when a lookup failed and no account was linked, because those failures
        ' only show a message and do not return.
        RefreshToolBar()
    End Sub

End Class
