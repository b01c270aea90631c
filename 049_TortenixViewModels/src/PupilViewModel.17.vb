Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy
Partial Public Class PupilViewModel
    Inherits RecordCardBaseViewModel(Of PupilModel)
    Implements IContactTypeViewModel


#Region "Properties"

   
#End Region

#Region "Methods"

    ''' <summary>
    ''' Only AddActivity is handled here; other commands go to the base, and an unrecognised one is
    ''' returned as not processed.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As String) As Task(Of CommandReplyContext)

        Select Case Param

            Case "AddActivity"
                Await AddActivity()
                Return New CommandReplyContext(True)

            Case Else
                Dim cr As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)
                If cr.CommandProcessed Then
                    Return cr
                Else
                    'If we don't recognize the command let the calling object process is.
                    Return New CommandReplyContext(False)
                End If

        End Select

    End Function

    ''' <summary>
    ''' A new pupil of the console's own Pupil card (no contact card holds it) gets its contact as a
    ''' contact card's pupil has one: a contact card over the pupil's own contact, keyed by the pupil,
    ''' an individual of the pupil category, where its name is typed. A pupil made on a contact card
    ''' keeps that card.
    ''' </summary>
    Public Overrides Sub AfterAddItem()
        If ContactViewModel IsNot Nothing AndAlso Not IncludeContact Then Return
        IncludeContact = True
        With ItemModel.ContactModel
            .ContactID = Me.PupilID
            .ContactCategory = Me.ContactCategory
            .Individual = True
        End With
        ContactViewModel = New ContactViewModel(Me, ParentContainerViewModel) With {.ItemModel = ItemModel.ContactModel}
        ContactViewModel.ZendevioAccessViewModel = New ZendevioAccessViewModel With {.ContactViewModel = ContactViewModel}
    End Sub

    ''' <summary>
    ''' The pupil's own contact (IncludeContact) is saved first, as a contact card saves itself before
    ''' its pupil.
    ''' </summary>
    Public Overrides Async Function BeforeUpdateUserCode() As Task(Of ServerReplyContext)
        Dim sr As ServerReplyContext = Await MyBase.BeforeUpdateUserCode()
        If sr.Success AndAlso IncludeContact Then sr = Await ContactViewModel.Save()
        Return sr
    End Function

    Public Overrides Async Function AfterUpdateUserCode() As Task(Of ServerReplyContext)

        ' Each step below runs only while the steps before it succeeded, so a failed reply is
        ' the one returned.
        Dim sr As ServerReplyContext = Await MyBase.AfterUpdateUserCode()

        If sr.Success AndAlso Me.AuditionApplicantViewModelCollection IsNot Nothing Then
            sr = Await Me.AuditionApplicantViewModelCollection.UpdateApplicantsAsync()
        End If

        If sr.Success AndAlso Me.EventDelegateViewModelCollection IsNot Nothing Then
            sr = Await Me.EventDelegateViewModelCollection.UpdateDelegatesAsync()
        End If

        If sr.Success AndAlso Me.ExamSessionApplicantViewModelCollection IsNot Nothing Then
            sr = Await Me.ExamSessionApplicantViewModelCollection.UpdateApplicantsAsync()
        End If

        If sr.Success AndAlso Me.StudyMemberViewModelCollection IsNot Nothing Then
            sr = Await Me.StudyMemberViewModelCollection.UpdateMembersAsync()
        End If

        'Now check to see if any of the contact info has changed. If it has, this info
        'might be replicated across the other 'pupils' that this contact represents
        If sr.Success AndAlso Me.ItemModel.WasAddedOrModified() Then

            ' The state is captured before GetItem reloads the record, and is put back only when
            ' that reload succeeds.
            Dim ObjectState As DataEnums.ObjectStateEnum = Me.ItemModel.PreviousObjectState

            Me.Modified = False

            Dim sops As New Tortenix.DataProxy.ContactProxy
            ' The reply lists the IDs of the pupils whose contact was merged; the reload below
            ' runs only when that list is not empty.
            Dim MyPupils As ServerObjectListReplyContext(Of Guid) = Await sops.MergeMatchingContactsAsync(Me.ContactViewModel.ContactID, False)

            If MyPupils.Success Then
                'Update any pupil objects that are displayed in the UI
                If MyPupils.ObjectList.Count > 0 Then

                    Dim RemoveLKPupil As LKPupilViewModel
                    Dim plkvmc As LKPupilViewModelCollection = Nothing
                    ' Removal happens only when the displayed lookup collection is a pupil list;
                    ' otherwise plkvmc stays Nothing and the loop is skipped.
                    If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKPupilViewModelCollection Then
                        plkvmc = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                    End If

                    If plkvmc IsNot Nothing Then
                        For Each PupilId As Guid In MyPupils.ObjectList
                            RemoveLKPupil = plkvmc.vmLK?.Where(Function(x) x.ID = PupilId).FirstOrDefault
                            'removed the updated pupil object so that is can be refreshed when the collection is reloaded with new data
                            If RemoveLKPupil IsNot Nothing Then plkvmc.vmLK.Remove(RemoveLKPupil)

                            'finally create a notification so that any other collections of lkpupil will update accordingly
                            Dim NewWindowMessage As WindowMessage = New WindowMessage With {
                                .WindowMessageType = WindowMessage.WindowMessageTypeEnum.RELOAD_ID,
                                .MessageObjectID = PupilId,
                                .MessageObjectUpdatedID = Me.ID
                            }
                        Next

                    End If

                    ' This reloads this record with its dependants so it shows the merged contact
                    ' data.
                    sr = Await GetItem(Me.IncludeDependantsMask)

                    If sr.Success Then Me.ItemModel.PreviousObjectState = ObjectState

                End If

            Else
                ' A failed merge becomes the reply, and the record is not reloaded.
                sr = MyPupils.ToServerReplyContext()
            End If

        End If

        Return sr

    End Function

    'Add a pupil to an <activity>
    Private Async Function AddActivity() As Task

        Dim pvm As New AddPupilToActivityViewModel
        'Pre-select a debtor
        Dim ilvm As IPupilActivityViewModel = Me.PupilActivityViewModelCollection.vmList.OrderByDescending(Function(x) x.ActivityDate).FirstOrDefault
        If ilvm Is Nothing Then
            pvm.LKDebtorViewModelCollection.LKFilter = Me.ContactViewModel.LastName
        Else
            pvm.LKDebtorViewModelCollection.FilterByGuid = ilvm.ActivityDebtor.Value
        End If
        'Check if there are no debtors with that name
        If pvm.LKDebtorViewModelCollection.vmFilteredLK.Count > 0 Then
            ' When the filter matches nothing, no debtor is preselected.
            pvm.LKDebtorViewModelCollection.CurrentLKModel = pvm.LKDebtorViewModelCollection.vmFilteredLK(0)
        End If

        Dim vl As IViewLoader = Bootstrapper.Resolve(GetType(IViewLoader))
        vl.LoadWindow("winAddPupilToActivity", pvm, True)

        If pvm.AddActivityConfirmed Then


            'Adding the pupil to a Study can happen in one of two scenarios, depending on the Setting for the Study
            Select Case pvm.ServiceType_ServiceTypeLK.ServiceTypeCategory
                ' These categories take no action here.
                Case ServiceTypeModel.ServiceTypeCategoryEnum.EAL,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Audition,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Venue

                Case ServiceTypeModel.ServiceTypeCategoryEnum.Study

                    Dim vatp As New Tortenix.DataProxy.VATCodeProxy
                    ' Single quotes are doubled so the VAT code stays inside the quoted filter
                    ' value, for example A'1 becomes A''1.
                    Dim vsr As Models.ServerLKModelListReplyContext(Of LKVATCodeModel) = Await vatp.VATCodeLookupAsync("VATCode='" & CType(pvm.LKStudyViewModelCollection.CurrentLKModel, LKStudyViewModel).VATCode.ToString.Replace("'", "''") & "'", False)

                    If Not vsr.Success Then
                        DisplayErrorMessage("Get VAT Code for Study", vsr.ErrorContext, Nothing)
                    Else
                        ' The first match is taken as the VAT code of the chosen study.
                        Dim vm As LKVATCodeModel = vsr.ModelList(0)

                        Dim sm As New StudyMemberModel
                        sm.Debtor = pvm.LKDebtorViewModelCollection.CurrentLKModel.ID
                        sm.PupilID = Me.PupilID
                        sm.Status = "E" 'This applicant hasn't applied yet
                        sm.Study = pvm.LKStudyViewModelCollection.CurrentLKModel.ID
                        sm.StudyMember = Guid.NewGuid
                        sm.VATCode = vm.ID
                        sm.VATRate = vm.VATRate

                        ' The member goes into both collections so it is saved with the study
                        ' members and shown among the pupil's activities.
                        Dim smvm As StudyMemberViewModel = Me.StudyMemberViewModelCollection.Add(sm)
                        Me.PupilActivityViewModelCollection.vmList.Add(smvm)

                        'Add an LK to the StudyMember Object
                        Dim lksmvm As New LKStudyMemberViewModel With {
                            .LKStudyMemberModel = New Models.LKStudyMemberModel With {.StudyMember = smvm.ID}
                        }

                        ' The lookup must be attached before the With block reads it through
                        ' LKStudyMemberViewModel.
                        smvm.LKViewModel = lksmvm

                        With smvm.LKStudyMemberViewModel.LKStudyMemberModel
                            .StudyMember = smvm.StudyMember
                            .Study = pvm.LKStudyViewModelCollection.CurrentLKModel.ID
                            .StudyDsc = pvm.LKStudyViewModelCollection.CurrentLKModel.DisplayName
                            .PupilID = Me.PupilID
                            .FirstName = Me.ContactViewModel.FirstName
                            .LastName = Me.ContactViewModel.LastName
                            .Debtor = smvm.Debtor

                            'This is necessary to overwrite the value of the LK's data fields.
                            'If these values are not set the old values of the collection index selection are kept, 
                            '   which are not correct for a new item
                            .TransValue = 0
                            .PaidValue = 0
                            .InvoiceTransID = Nothing
                            .Status = smvm.Status

                            .ApplicationRef = smvm.ApplicationRef

                        End With

                        smvm.UseAs = StudyMemberViewModel.UseAsEnum.StudyMemberViaPupil
                        smvm.LKStudyMemberViewModel.ModifyProperties = False

                        ' This is raised so views bound to the filtered list show the new entry.
                        Me.PupilActivityViewModelCollection.RaisePropertyChanged("vmFilteredList")
                        ' The member exists only in memory until the record is saved;
                        ' UpdateMembersAsync runs after an update.
                        Me.Modified = True

                    End If

            End Select

        End If

    End Function

#End Region

End Class
