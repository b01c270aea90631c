' Fetches a pupil record from the server through PupilProxy, plus four text fields that are read
' separately: dietary needs, medical notes, medical information XML and a disability note. Each
' field reader follows the same pattern. It sets a _Reading flag on the item model and awaits the
' proxy. On success it stores the reply, sets the _Read flag, raises change notifications and
' records the property as modified. On failure it shows an error. It then clears the _Reading
' flag. GetItem stores the requested ID and dependants mask, skips the fetch when UpdateRequired
' says no update is needed, and loads lookups before replacing ItemModel with the server's copy.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class PupilViewModel
  Inherits RecordCardBaseViewModel(Of PupilModel)
  Implements IContactTypeViewModel

#Region " Public Methods "

#End Region

#Region " Constructor "

#End Region

#Region " Protected Methods "

#End Region

#Region " Private Methods "

  ''' <summary>
  ''' Being Async Sub, callers cannot await this, so DietaryNeeds_Reading is the only outward sign
  ''' that a fetch is still running.
  ''' </summary>
  Private Async Sub ReadDietaryNeeds()

    Me.ItemModel.DietaryNeeds_Reading = True

    Dim rp = New PupilProxy
    Dim val As ServerObjectReplyContext(Of String) = Await rp.GetPupilDietaryNeedsAsync(Me.PupilID, False)

    If val.Success Then
      ' DietaryNeeds_Read is set only here, so a failed fetch leaves it unchanged.
      Me.ItemModel.DietaryNeeds_Read = True
      Me.ItemModel.DietaryNeeds = val.ReplyObject

      ' Notify changes
      Me.RaisePropertyChanged(NameOf(Me.DietaryNeeds))
      ' Visibility is notified alongside the value so bindings on both refresh after the value
      ' arrives.
      Me.RaisePropertyChanged(NameOf(Me.DietaryNeeds_Visible))

      ' Record property is modified
      Me.PropertyModified(NameOf(Me.DietaryNeeds), "", False)

    Else
      ' On failure the stored value and read flag stay as they were; only the error is shown.
      BaseViewModel.DisplayErrorMessage("Get Pupil DietaryNeeds", val.ErrorContext, Nothing)

    End If

    ' Reached on both the success and the failure branch, so the reading flag is cleared either
    ' way.
    Me.ItemModel.DietaryNeeds_Reading = False

  End Sub

  ''' <summary>
  ''' Same pattern as ReadDietaryNeeds, applied to the medical notes fields.
  ''' </summary>
  Private Async Sub ReadMedicalNotes()

    Me.ItemModel.MedicalNotes_Reading = True

    Dim rp = New PupilProxy
    Dim val As ServerObjectReplyContext(Of String) = Await rp.GetPupilMedicalNotesAsync(Me.PupilID, False)

    If val.Success Then
      Me.ItemModel.MedicalNotes_Read = True
      Me.ItemModel.MedicalNotes = val.ReplyObject

      ' Notify changes
      Me.RaisePropertyChanged(NameOf(Me.MedicalNotes))
      Me.RaisePropertyChanged(NameOf(Me.MedicalNotes_Visible))

      ' Record property is modified
      Me.PropertyModified(NameOf(Me.MedicalNotes), "", False)

    Else
      BaseViewModel.DisplayErrorMessage("Get Pupil MedicalNotes", val.ErrorContext, Nothing)

    End If

    Me.ItemModel.MedicalNotes_Reading = False

  End Sub

  ''' <summary>
  ''' Same pattern as ReadDietaryNeeds, applied to the medical information XML fields.
  ''' </summary>
  Private Async Sub ReadMedicalInformationXML()

    Me.ItemModel.MedicalInformationXML_Reading = True

    Dim rp = New PupilProxy
    Dim val As ServerObjectReplyContext(Of String) = Await rp.GetPupilMedicalInformationXMLAsync(Me.PupilID, False)

    If val.Success Then
      Me.ItemModel.MedicalInformationXML_Read = True
      Me.ItemModel.MedicalInformationXML = val.ReplyObject

      ' Notify changes
      Me.RaisePropertyChanged(NameOf(Me.MedicalInformationXML))
      Me.RaisePropertyChanged(NameOf(Me.MedicalInformationXML_Visible))
      ' Unlike the other readers, this one also notifies the formatted form of the value.
      Me.RaisePropertyChanged(NameOf(Me.MedicalInformationXML_Formatted))

      ' Record property is modified
      Me.PropertyModified(NameOf(Me.MedicalInformationXML), "", False)

    Else
      BaseViewModel.DisplayErrorMessage("Get Pupil MedicalInformationXML", val.ErrorContext, Nothing)

    End If

    Me.ItemModel.MedicalInformationXML_Reading = False

  End Sub

  ''' <summary>
  ''' Same pattern as ReadDietaryNeeds, applied to the disability note fields.
  ''' </summary>
  Private Async Sub ReadDisabilityNote()

    Me.ItemModel.DisabilityNote_Reading = True

    Dim rp = New PupilProxy
    Dim val As ServerObjectReplyContext(Of String) = Await rp.GetPupilDisabilityNoteAsync(Me.PupilID, False)

    If val.Success Then
      Me.ItemModel.DisabilityNote_Read = True
      Me.ItemModel.DisabilityNote = val.ReplyObject

      ' Notify changes
      Me.RaisePropertyChanged(NameOf(Me.DisabilityNote))
      Me.RaisePropertyChanged(NameOf(Me.DisabilityNote_Visible))

      ' Record property is modified
      Me.PropertyModified(NameOf(Me.DisabilityNote), "", False)

    Else
      BaseViewModel.DisplayErrorMessage("Get Pupil DisabilityNote", val.ErrorContext, Nothing)

    End If

    Me.ItemModel.DisabilityNote_Reading = False

  End Sub


#End Region

#Region " Event Handlers "

#End Region

#Region " Overrides "

  Public Overloads Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    ' ID is stored on the instance first, because the other overload reads Me.ID rather than
    ' taking a parameter.
    Me.ID = ID
    Return Await Me.GetItem(IncludeDependantsMask)

  End Function

  Public Overloads Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    ' The mask is kept on the instance before anything else runs, so later steps read it from
    ' there.
    Me.IncludeDependantsMask = IncludeDependantsMask

    ' Check if this model needs updating
    If Not Me.UpdateRequired() Then
      ' No fetch happens here and the current ItemModel is kept, and the caller receives a fresh
      ' reply object.
      Return New ServerReplyContext

    End If

    ' Load lookup tables
    Me.LookupsLoaded = Await Me.LoadLookups()

    ' Check if we should override the props (for some reason...)
    Me.BeforeGetItem()

    ' Create a reply object
    Dim val As ServerModelReplyContext(Of PupilModel)

    ' Get the proxy
    Using rp = New PupilProxy
      ' The reply is captured inside the Using block, so the proxy is disposed before the result
      ' is examined.
      val = Await rp.GetPupilAsync(Me.ID, Me.IncludeContact, False)
    End Using

    ' Check the result
    If val.Success Then

      ' Check for not found
      If val.Model Is Nothing Then
        ' A reply marked successful but carrying no model is turned into a failure with a
        ' not-found message, so callers never receive success without a pupil.
        val.ResultInformation = ""
        val.Success = False
        val.ErrorContext = New ErrorContext(String.Format("Pupil with ID {0} not found", Me.ID), "", "")

        Return val.ToServerReplyContext

      End If

      ' Set the object
      Me.ItemModel = val.Model

      ' Load any dependant/linked tables
      Me.LoadLinkedTables()

      ' Check if we should update the props (for some reason...)
      Me.AfterGetItem()

      ' Notify change
      Me.RaisePropertyChanged(String.Empty)

      ' Reset modified flag
      Me.Modified = False

    End If

    ' Return the result
    Return val.ToServerReplyContext

  End Function


#End Region

End Class
