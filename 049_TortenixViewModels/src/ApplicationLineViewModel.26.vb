' Loads single text fields of an application line on demand, each through its own
' ApplicationLineProxy call instead of with the rest of the line. Every reader follows the same
' sequence: flag the field as being read on the ItemModel, await the proxy, and on success store
' the reply, flag it as read, raise change notifications for the value and its dependent
' properties, and pass it to PropertyModified. On failure the proxy's error context is shown, and
' the stored value and read flag are left unchanged. The _Reading flag is cleared after both
' branches, so it brackets the time the request is outstanding.
Imports System.CodeDom.Compiler
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy

Partial Public Class ApplicationLineViewModel
Inherits ListModifyItemBaseViewModel


#Region "Child Models"
#End Region


    ''' <summary>
    ''' Declared Async Sub, so callers start the fetch and carry on without waiting; its outcome is
    ''' visible only through the ItemModel flags and the notifications raised here.
    ''' </summary>
    Private Async Sub ReadHireInformationXML()
        Me.ItemModel.HireInformationXML_Reading = True

        Dim _proxy As New ApplicationLineProxy
        Dim _result = Await _proxy.GetApplicationLineHireInformationXMLAsync(Me.ApplicationLine, False)
        If _result.Success Then
            ' _Read is set before the value is stored and before any notification, so handlers
            ' reacting to those notifications already find the field marked as loaded.
            Me.ItemModel.HireInformationXML_Read = True
            Me.ItemModel.HireInformationXML = _result.ReplyObject
            Me.RaisePropertyChanged("HireInformationXML")
            Me.RaisePropertyChanged("HireInformationXML_Visible")
            ' The XML readers also notify a _Formatted property, so anything bound to it refreshes
            ' along with the raw text.
            Me.RaisePropertyChanged("HireInformationXML_Formatted")
            ' Called only after the value is stored, with an empty string and False, so the loaded
            ' value goes through the base class's modification handling in the same way in every
            ' reader.
            Me.PropertyModified(Of String)("HireInformationXML", "", False)
        Else
            ' The operation name tells the user which field failed; nothing is retried and _Read
            ' stays False, so the field still counts as not loaded.
            DisplayErrorMessage("Get ApplicationLine HireInformationXML", _result.ErrorContext, Nothing)
        End If

        ' Reached on both branches, and only once the awaited call has returned.
        Me.ItemModel.HireInformationXML_Reading = False
    End Sub

    ''' <summary>
    ''' Same sequence as ReadHireInformationXML, but only the value and its _Visible property are
    ''' notified.
    ''' </summary>
    Private Async Sub ReadEvidenceDsc()
        Me.ItemModel.EvidenceDsc_Reading = True

        Dim _proxy As New ApplicationLineProxy
        Dim _result = Await _proxy.GetApplicationLineEvidenceDscAsync(Me.ApplicationLine, False)
        If _result.Success Then
            Me.ItemModel.EvidenceDsc_Read = True
            Me.ItemModel.EvidenceDsc = _result.ReplyObject
            Me.RaisePropertyChanged("EvidenceDsc")
            Me.RaisePropertyChanged("EvidenceDsc_Visible")
            Me.PropertyModified(Of String)("EvidenceDsc", "", False)
        Else
            DisplayErrorMessage("Get ApplicationLine EvidenceDsc", _result.ErrorContext, Nothing)
        End If

        Me.ItemModel.EvidenceDsc_Reading = False
    End Sub

    ''' <summary>
    ''' Plain text field: the value and _Visible are notified, with no _Formatted property.
    ''' </summary>
    Private Async Sub ReadExperience()
        Me.ItemModel.Experience_Reading = True

        Dim _proxy As New ApplicationLineProxy
        Dim _result = Await _proxy.GetApplicationLineExperienceAsync(Me.ApplicationLine, False)
        If _result.Success Then
            Me.ItemModel.Experience_Read = True
            Me.ItemModel.Experience = _result.ReplyObject
            Me.RaisePropertyChanged("Experience")
            Me.RaisePropertyChanged("Experience_Visible")
            Me.PropertyModified(Of String)("Experience", "", False)
        Else
            DisplayErrorMessage("Get ApplicationLine Experience", _result.ErrorContext, Nothing)
        End If

        Me.ItemModel.Experience_Reading = False
    End Sub

    Private Async Sub ReadReason()
        Me.ItemModel.Reason_Reading = True

        Dim _proxy As New ApplicationLineProxy
        Dim _result = Await _proxy.GetApplicationLineReasonAsync(Me.ApplicationLine, False)
        If _result.Success Then
            Me.ItemModel.Reason_Read = True
            Me.ItemModel.Reason = _result.ReplyObject
            Me.RaisePropertyChanged("Reason")
            Me.RaisePropertyChanged("Reason_Visible")
            Me.PropertyModified(Of String)("Reason", "", False)
        Else
            DisplayErrorMessage("Get ApplicationLine Reason", _result.ErrorContext, Nothing)
        End If

        Me.ItemModel.Reason_Reading = False
    End Sub

    ''' <summary>
    ''' Follows the plain-text pattern: value and _Visible only.
    ''' </summary>
    Private Async Sub ReadDietaryNeeds()
        Me.ItemModel.DietaryNeeds_Reading = True

        Dim _proxy As New ApplicationLineProxy
        Dim _result = Await _proxy.GetApplicationLineDietaryNeedsAsync(Me.ApplicationLine, False)
        If _result.Success Then
            Me.ItemModel.DietaryNeeds_Read = True
            Me.ItemModel.DietaryNeeds = _result.ReplyObject
            Me.RaisePropertyChanged("DietaryNeeds")
            Me.RaisePropertyChanged("DietaryNeeds_Visible")
            Me.PropertyModified(Of String)("DietaryNeeds", "", False)
        Else
            DisplayErrorMessage("Get ApplicationLine DietaryNeeds", _result.ErrorContext, Nothing)
        End If

        Me.ItemModel.DietaryNeeds_Reading = False
    End Sub

    ''' <summary>
    ''' Follows the plain-text pattern: value and _Visible only.
    ''' </summary>
    Private Async Sub ReadMedicalNotes()
        Me.ItemModel.MedicalNotes_Reading = True

        Dim _proxy As New ApplicationLineProxy
        Dim _result = Await _proxy.GetApplicationLineMedicalNotesAsync(Me.ApplicationLine, False)
        If _result.Success Then
            Me.ItemModel.MedicalNotes_Read = True
            Me.ItemModel.MedicalNotes = _result.ReplyObject
            Me.RaisePropertyChanged("MedicalNotes")
            Me.RaisePropertyChanged("MedicalNotes_Visible")
            Me.PropertyModified(Of String)("MedicalNotes", "", False)
        Else
            DisplayErrorMessage("Get ApplicationLine MedicalNotes", _result.ErrorContext, Nothing)
        End If

        Me.ItemModel.MedicalNotes_Reading = False
    End Sub

    ''' <summary>
    ''' Like ReadHireInformationXML, this reader also raises MedicalInformationXML_Formatted so the
    ''' formatted form refreshes with the new text.
    ''' </summary>
    Private Async Sub ReadMedicalInformationXML()
        Me.ItemModel.MedicalInformationXML_Reading = True

        Dim _proxy As New ApplicationLineProxy
        Dim _result = Await _proxy.GetApplicationLineMedicalInformationXMLAsync(Me.ApplicationLine, False)
        If _result.Success Then
            Me.ItemModel.MedicalInformationXML_Read = True
            Me.ItemModel.MedicalInformationXML = _result.ReplyObject
            Me.RaisePropertyChanged("MedicalInformationXML")
            Me.RaisePropertyChanged("MedicalInformationXML_Visible")
            Me.RaisePropertyChanged("MedicalInformationXML_Formatted")
            Me.PropertyModified(Of String)("MedicalInformationXML", "", False)
        Else
            ' Only the error is shown; MedicalInformationXML keeps whatever value it held before.
            DisplayErrorMessage("Get ApplicationLine MedicalInformationXML", _result.ErrorContext, Nothing)
        End If

        Me.ItemModel.MedicalInformationXML_Reading = False
    End Sub


End Class
