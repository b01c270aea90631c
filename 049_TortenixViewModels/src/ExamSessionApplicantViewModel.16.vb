#Region " Imports "

Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

#End Region

Partial Public Class ExamSessionApplicantViewModel
  Inherits PupilActivityViewModel

#Region " Additional information "

  Private Async Sub ReadAdditionalInformationXML()

    Dim proxy As ExamSessionApplicantProxy
    Dim response As ServerObjectReplyContext(Of String)

    Try

      With Me

        ' The Reading flag is cleared on both the success and the error path below.
        .ItemModel.AdditionalInformationXML_Reading = True

        ' Call the proxy to get the item
        proxy = New ExamSessionApplicantProxy
        response = Await proxy.GetExamSessionApplicantAdditionalInformationXMLAsync(.ExamSessionApplicant, False)
        If response.Success Then
          ' Read is set only on success, so a failed fetch leaves it False.
          .ItemModel.AdditionalInformationXML_Read = True
          .ItemModel.AdditionalInformationXML = response.ReplyObject
          .RaisePropertyChanged("AdditionalInformationXML")
          .RaisePropertyChanged("AdditionalInformationXML_Visible")
          .RaisePropertyChanged("AdditionalInformationXML_Formatted")
          .PropertyModified("AdditionalInformationXML", "", False)
        Else
          BaseViewModel.DisplayErrorMessage("Get ExamSessionApplicant AdditionalInformationXML", response.ErrorContext, Nothing)
        End If

        .ItemModel.AdditionalInformationXML_Reading = False

      End With

    Catch ex As Exception
      Me.ItemModel.AdditionalInformationXML_Reading = False
      BaseViewModel.DisplayErrorMessage("Get ExamSessionApplicant AdditionalInformationXML", New ErrorContext(ex.Message, "", ""), Nothing)
    End Try

  End Sub

#End Region

#Region " Get and save "

  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' This version will be called if there
    ' is an ID parameter in the server call
    Me.ID = ID
    ' Sets the ID and then defers to the parameterless overload, so both paths share the lookup
    ' loading and the not-found handling.
    Return Await Me.GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    ' This version will be called if there
    ' is no ID parameter in the server call,
    ' in which case the parameters class will
    ' have loaded an ID via its special 
    ' constructor.

    Me.IncludeDependantsMask = IncludeDependantsMask

    ' Returns without calling the server, so ItemModel and Modified are left as they were.
    If Not Me.UpdateRequired() Then Return New ServerReplyContext

    ' Ensure the lookups are loaded before loading
    ' the item. This is only applicable for a 
    ' single-item retrieval. Collection retrievals
    ' do this in the ViewModelCollection class.
    If Me.ParentCollection Is Nothing Then Me.LookupsLoaded = Await Me.LoadLookups()

    Me.BeforeGetItem()

    ' Call the proxy class
    Dim proxy = New ExamSessionApplicantProxy
    Dim response = Await proxy.GetExamSessionApplicantAsync(Me.ID, False)

    If response.Success Then

      ' A successful reply with no model means the ID was not found. It is turned into a failure
      ' here, so ItemModel keeps its previous value and no linked tables are loaded.
      If response.Model Is Nothing Then
        response.ResultInformation = ""
        response.Success = False
        response.ErrorContext = New ErrorContext($"ExamSessionApplicant with ID {Me.ID} not found", "", "")
        Return response.ToServerReplyContext
      End If

      ' ItemModel must be assigned before LoadLinkedTables and AfterGetItem, since both run
      ' against the newly loaded item.
      Me.ItemModel = response.Model

      Me.LoadLinkedTables()

      Me.AfterGetItem()

      ' An empty property name refreshes every binding. Modified is cleared afterwards so the
      ' loaded item starts unmodified.
      Me.RaisePropertyChanged("")
      Me.Modified = False

    End If

    Return response.ToServerReplyContext

  End Function

  Public Overrides Async Function Save() As Task(Of ServerReplyContext)

    ' A Model in this ViewModel is considered to have been modified if:
    '
    '   - ItemModel.AddedOrModifiedOrDeleted = True

    Dim response As ServerReplyContext
    Dim rc As ServerReplyContext

    response = Me.OKToSave()
    If Not response.Success Then Return response

    ' Call any pre-save code in the UserCode file
    rc = Await Me.BeforeUpdateUserCode()

    ' Update the database
    If rc.Success Then

      ' Call the proxy
      Dim proxy = New ExamSessionApplicantProxy
      ' The same proxy instance is passed on to UpdateLKData after the save.
      rc = Await proxy.UpdateExamSessionApplicantAsync(Me.ItemModel, False)

      If rc.Success Then

        ' Call any post-save code in the UserCode file
        rc = Await Me.AfterUpdateUserCode()

        ' If the post-save user code fails, the database row is already updated, but Modified
        ' stays True and the sync table is not touched.
        If rc.Success Then
          ' Operation successful
          Me.Modified = False
          ' Update LK table.
          Await Me.UpdateLKData(proxy)
        End If

        ' Returns the reply of the first step that failed, or the post-save reply on success.
        Return rc

      End If

    End If

    Return rc

  End Function

  ''' <summary>
  ''' Added or modified entries send a full row to the sync table, while deleted ones send only
  ''' the key. If neither applies, nothing is sent.
  ''' </summary>
  Public Async Function UpdateLKData(ExamSessionApplicantProxy As ExamSessionApplicantProxy) As Task

    With Me

      ' Update the LK table	
      If .ItemModel.WasAddedOrModified() Then
        ' Every field of the entry must be copied here, or the sync row will lack it. Values
        ' come from the ViewModel properties, not from ItemModel directly.
        Dim LK As New syncExamSessionApplicantModel
        With LK
          .ExamSessionApplicant = Me.ExamSessionApplicant
          .ExamSession = Me.ExamSession
          .PupilID = Me.PupilID
          .Debtor = Me.Debtor
          .Booker = Me.Booker
          .InvoiceTransID = Me.InvoiceTransID
          .Status = Me.Status
          .ApplicationDateTime = Me.ApplicationDateTime
          .ApplicationRef = Me.ApplicationRef
          .Fee = Me.Fee
          .DiscountCodeID = Me.DiscountCodeID
          .DiscountCodeAmt = Me.DiscountCodeAmt
          .Bursary1 = Me.Bursary1
          .Bursary2 = Me.Bursary2
          .Bursary1Amt = Me.Bursary1Amt
          .Bursary2Amt = Me.Bursary2Amt
          .GoodsValue = Me.GoodsValue
          .VATCode = Me.VATCode
          .VATRate = Me.VATRate
          .VATValue = Me.VATValue
          .InterestSource = Me.InterestSource
          .AdditionalInformationXML = Me.AdditionalInformationXML
          .AdditionalInformationForm = Me.AdditionalInformationForm
          .LeaveRequestDate = Me.LeaveRequestDate
          .LeaveRequestInfo = Me.LeaveRequestInfo
          .LeaveReason = Me.LeaveReason
          .LeaveReasonInfo = Me.LeaveReasonInfo
          .FinishDate = Me.FinishDate
          .ChangeRequestDate = Me.ChangeRequestDate
          .ChangeRequestInfo = Me.ChangeRequestInfo
          .ExamTime = Me.ExamTime
          .ExamCentre = Me.ExamCentre
          .UnavailableDates = Me.UnavailableDates
          .TeacherGivenPermission = Me.TeacherGivenPermission
          .PrerequisiteResult = Me.PrerequisiteResult
          .PrerequisiteDate = Me.PrerequisiteDate
          .ExamBoardGrade = Me.ExamBoardGrade
          .Subject = Me.Subject
          .Notes = Me.Notes
          .ExamSessionGrade = Me.ExamSessionGrade
          .AccompanistRequired = Me.AccompanistRequired
          .AccompanistCost = Me.AccompanistCost
          .Tags = Me.Tags
        End With
        Dim response = Await ExamSessionApplicantProxy.UpdateExamSessionApplicantToSyncAsync(True, LK, False)
      ' Checked only when WasAddedOrModified is False.
      ElseIf .ItemModel.WasDeleted() Then
        Dim response = Await ExamSessionApplicantProxy.DeleteExamSessionApplicantToSyncAsync(True, .ExamSessionApplicant, False)
      End If

    End With

  End Function

#End Region

End Class
