' Loads the ten drop-down lookup lists this collection's view models bind to, fetching each
' through its data proxy in turn and wrapping every returned model in a matching lookup view
' model. Every lookup follows the same pattern: await the proxy, build a fresh list on success or
' an empty one on failure, assign it, then raise change notifications for the matching Available
' list and each display-name property tied to it. A LookupsLoaded flag makes the load run once.
' Dependency view models skip fetching entirely.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ApplicationLineViewModelCollection


#Region " Lookups "

  ''' <summary>
  ''' Awaits the proxies one after another, so each lookup starts only after the previous one has
  ''' finished. Every path returns True, so callers cannot use the result to detect a failed fetch.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    ' Once the flag is set, later calls return immediately without making any proxy round trips.
    If Me.LookupsLoaded = True Then Return True

    ' A dependency view model is marked as loaded without any fetch, so its lookup lists keep
    ' whatever they already held.
    If Me.IsDependancyViewModel = True Then
      Me.LookupsLoaded = True
      Return True
    End If

    ' Each lookup is given a new list whether or not the call succeeds, so the property is never
    ' left null by this method. When Success is false, the property holds an empty list.
    With Await New ActivityRateProxy(Me.UseMaster, False).ActivityRateLookupAsync("")
      Dim newLK As New List(Of LKActivityRateViewModel)

      If .Success = True Then
        For Each itm In .ModelList
          newLK.Add(New LKActivityRateViewModel With {.LKActivityRateModel = itm})
        Next
        Me.ActivityRateLK = newLK
      Else
        Me.ActivityRateLK = New List(Of LKActivityRateViewModel)
      End If

      ' Notifications are raised only after the assignment, so bindings read the new list.
      ' Display-name properties are notified by string name alongside the Available list.
      Me.RaisePropertyChanged(NameOf(AvailableActivityRateLK))
      Me.RaisePropertyChanged("ActivityRate_DisplayName")
    End With

    With Await New BursaryProxy(Me.UseMaster, False).BursaryLookupAsync("")
      Dim newLK As New List(Of LKBursaryViewModel)

      If .Success = True Then
        For Each itm In .ModelList
          newLK.Add(New LKBursaryViewModel With {.LKBursaryModel = itm})
        Next
        Me.BursaryLK = newLK
      Else
        Me.BursaryLK = New List(Of LKBursaryViewModel)
      End If

      Me.RaisePropertyChanged(NameOf(AvailableBursaryLK))
      ' The bursary list feeds two display names, so both of them are refreshed.
      Me.RaisePropertyChanged("Bursary1_DisplayName")
      Me.RaisePropertyChanged("Bursary2_DisplayName")
    End With

    With Await New ExamBoardCentreProxy(Me.UseMaster, False).ExamBoardCentreLookupAsync("")
      Dim newLK As New List(Of LKExamBoardCentreViewModel)

      If .Success = True Then
        For Each itm In .ModelList
          newLK.Add(New LKExamBoardCentreViewModel With {.LKExamBoardCentreModel = itm})
        Next
        Me.ExamBoardCentreLK = newLK
      Else
        Me.ExamBoardCentreLK = New List(Of LKExamBoardCentreViewModel)
      End If

      Me.RaisePropertyChanged(NameOf(AvailableExamBoardCentreLK))
      Me.RaisePropertyChanged("ExamCentre_DisplayName")
    End With

    With Await New ExamBoardGradeProxy(Me.UseMaster, False).ExamBoardGradeLookupAsync("")
      Dim newLK As New List(Of LKExamBoardGradeViewModel)

      If .Success = True Then
        For Each itm In .ModelList
          newLK.Add(New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = itm})
        Next
        Me.ExamBoardGradeLK = newLK
      Else
        Me.ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
      End If

      Me.RaisePropertyChanged(NameOf(AvailableExamBoardGradeLK))
      Me.RaisePropertyChanged("ExamBoardGrade_DisplayName")
    End With

    With Await New GenderProxy(Me.UseMaster, False).GenderLookupAsync("")
      Dim newLK As New List(Of LKGenderViewModel)

      If .Success = True Then
        For Each itm In .ModelList
          newLK.Add(New LKGenderViewModel With {.LKGenderModel = itm})
        Next
        Me.GenderLK = newLK
      Else
        Me.GenderLK = New List(Of LKGenderViewModel)
      End If

      Me.RaisePropertyChanged(NameOf(AvailableGenderLK))
      Me.RaisePropertyChanged("Gender_DisplayName")
    End With

    With Await New TortenixFormProxy(Me.UseMaster, False).TortenixFormLookupAsync("")
      Dim newLK As New List(Of LKTortenixFormViewModel)

      If .Success = True Then
        For Each itm In .ModelList
          newLK.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = itm})
        Next
        Me.TortenixFormLK = newLK
      Else
        Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
      End If

      Me.RaisePropertyChanged(NameOf(AvailableTortenixFormLK))
      ' The form lookup feeds three separate form display names, and all three are notified.
      Me.RaisePropertyChanged("AdditionalInformationForm_DisplayName")
      Me.RaisePropertyChanged("HireInformationForm_DisplayName")
      Me.RaisePropertyChanged("MedicalInformationForm_DisplayName")
    End With

    With Await New ResourceGroupProxy(Me.UseMaster, False).ResourceGroupLookupAsync("")
      Dim newLK As New List(Of LKResourceGroupViewModel)

      If .Success = True Then
        For Each itm In .ModelList
          newLK.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = itm})
        Next
        Me.ResourceGroupLK = newLK
      Else
        Me.ResourceGroupLK = New List(Of LKResourceGroupViewModel)
      End If

      Me.RaisePropertyChanged(NameOf(AvailableResourceGroupLK))
      Me.RaisePropertyChanged("ResourceGroup_DisplayName")
    End With

    With Await New ServiceTypeProxy(Me.UseMaster, False).ServiceTypeLookupAsync("")
      Dim newLK As New List(Of LKServiceTypeViewModel)

      If .Success = True Then
        For Each itm In .ModelList
          newLK.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = itm})
        Next
        Me.ServiceTypeLK = newLK
      Else
        Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
      End If

      Me.RaisePropertyChanged(NameOf(AvailableServiceTypeLK))
      Me.RaisePropertyChanged("ServiceType_DisplayName")
    End With

    With Await New SubjectProxy(Me.UseMaster, False).SubjectLookupAsync("")
      Dim newLK As New List(Of LKSubjectViewModel)

      If .Success = True Then
        For Each itm In .ModelList
          newLK.Add(New LKSubjectViewModel With {.LKSubjectModel = itm})
        Next
        Me.SubjectLK = newLK
      Else
        Me.SubjectLK = New List(Of LKSubjectViewModel)
      End If

      Me.RaisePropertyChanged(NameOf(AvailableSubjectLK))
      Me.RaisePropertyChanged("Subject_DisplayName")
    End With

    With Await New VATCodeProxy(Me.UseMaster, False).VATCodeLookupAsync("")
      Dim newLK As New List(Of LKVATCodeViewModel)

      If .Success = True Then
        For Each itm In .ModelList
          newLK.Add(New LKVATCodeViewModel With {.LKVATCodeModel = itm})
        Next
        Me.VATCodeLK = newLK
      Else
        Me.VATCodeLK = New List(Of LKVATCodeViewModel)
      End If

      Me.RaisePropertyChanged(NameOf(AvailableVATCodeLK))
      Me.RaisePropertyChanged("VATCode_DisplayName")
    End With

    ' The flag is set only after all ten awaited calls have completed. If any call throws, the
    ' flag stays False, and the next call reloads every lookup from the start, including those
    ' that had already succeeded.
    Me.LookupsLoaded = True

    ' Failed lookups show up only as empty lists. The return value is True in every case.
    Return True

  End Function

#End Region


End Class
