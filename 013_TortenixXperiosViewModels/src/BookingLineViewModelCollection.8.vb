' Fetches the lookup lists that booking-line view models offer as choices and caches them on the
' collection. LoadLookupsAsync calls ten server proxies one after another, each with an empty
' string argument. It wraps every returned model in its matching view model and stores the result
' in a lookup property. After each assignment it raises change notifications for the matching
' Available property and the display-name properties that depend on that list. LookupsLoaded then
' stops later calls from going back to the server.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class BookingLineViewModelCollection
    Inherits ListBaseViewModelCollection(Of BookingLineViewModel)

#Region "Lookups"

    ''' <summary>
    ''' The proxy calls run strictly in sequence, because each Await finishes before the next proxy
    ''' is created. If any awaited call throws, the method exits before LookupsLoaded is set, so a
    ''' later call starts again from the first lookup. Every path that reaches the Return yields
    ''' True, so a False result is never returned.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' Starts as False, but both labels are only reached after it has been set to True.
        Dim lRetVal As Boolean = False

        ' Once lookups are cached, the method returns at once without touching the proxies or
        ' raising any notifications.
        If Me.LookupsLoaded Then
            lRetVal = True
            GoTo LoadLookupsAsync_Done
        End If

        ' A dependency view model skips every server call but is still marked as loaded, so its
        ' lookup properties keep whatever they held before.
        If Me.IsDependancyViewModel Then
            GoTo LoadLookupsAsync_SetLoaded
        End If


        ' UseMaster is passed to every proxy constructor alongside False, so all ten lookups read
        ' from the same source choice.
        Dim lAcMethResult As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await New AcademicYearProxy(Me.UseMaster, False).AcademicYearLookupAsync("")
        Dim lAcFilterList As New List(Of LKAcademicYearViewModel)
        ' On failure the property gets a new empty list rather than keeping the previous one.
        ' Bound controls therefore show no choices instead of stale ones.
        If lAcMethResult.Success Then
            For Each lFilter As LKAcademicYearModel In lAcMethResult.ModelList
                lAcFilterList.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = lFilter})
            Next
            Me.AcademicYearLK = lAcFilterList
        Else
            Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
        End If
        ' The display-name notifications use string literals rather than NameOf, so renaming those
        ' properties will not update these names.
        Me.RaisePropertyChanged(NameOf(Me.AvailableAcademicYearLK))
        Me.RaisePropertyChanged("AcademicYear_DisplayName")


        Dim lARMethResult As ServerLKModelListReplyContext(Of LKActivityRateModel) = Await New ActivityRateProxy(Me.UseMaster, False).ActivityRateLookupAsync("")
        Dim lARFilterList As New List(Of LKActivityRateViewModel)
        If lARMethResult.Success Then
            For Each lFilter As LKActivityRateModel In lARMethResult.ModelList
                lARFilterList.Add(New LKActivityRateViewModel With {.LKActivityRateModel = lFilter})
            Next
            ' A fresh list is assigned on every load rather than filling the existing one, which
            ' is why the notifications below are needed for bindings to refresh.
            Me.ActivityRateLK = lARFilterList
        Else
            Me.ActivityRateLK = New List(Of LKActivityRateViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(Me.AvailableActivityRateLK))
        Me.RaisePropertyChanged("ActivityRate_DisplayName")

        ' Bursaries back two separate fields, so this one list is followed by notifications for
        ' both Bursary1 and Bursary2 display names.
        Dim lBMethResult As ServerLKModelListReplyContext(Of LKBursaryModel) = Await New BursaryProxy(Me.UseMaster, False).BursaryLookupAsync("")
        Dim lBFilterList As New List(Of LKBursaryViewModel)
        If lBMethResult.Success Then
            For Each lFilter As LKBursaryModel In lBMethResult.ModelList
                lBFilterList.Add(New LKBursaryViewModel With {.LKBursaryModel = lFilter})
            Next
            Me.BursaryLK = lBFilterList
        Else
            Me.BursaryLK = New List(Of LKBursaryViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(Me.AvailableBursaryLK))
        Me.RaisePropertyChanged("Bursary1_DisplayName")
        Me.RaisePropertyChanged("Bursary2_DisplayName")


        ' The exam centre display name depends on this list even though its name differs from the
        ' lookup's name.
        Dim lECMethResult As ServerLKModelListReplyContext(Of LKExamBoardCentreModel) = Await New ExamBoardCentreProxy(Me.UseMaster, False).ExamBoardCentreLookupAsync("")
        Dim lECFilterList As New List(Of LKExamBoardCentreViewModel)
        If lECMethResult.Success Then
            For Each lFilter As LKExamBoardCentreModel In lECMethResult.ModelList
                lECFilterList.Add(New LKExamBoardCentreViewModel With {.LKExamBoardCentreModel = lFilter})
            Next
            Me.ExamBoardCentreLK = lECFilterList
        Else
            Me.ExamBoardCentreLK = New List(Of LKExamBoardCentreViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(Me.AvailableExamBoardCentreLK))
        Me.RaisePropertyChanged("ExamCentre_DisplayName")

        Dim lEGMethResult As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await New ExamBoardGradeProxy(Me.UseMaster, False).ExamBoardGradeLookupAsync("")
        Dim lEGFilterList As New List(Of LKExamBoardGradeViewModel)
        If lEGMethResult.Success Then
            For Each lFilter As LKExamBoardGradeModel In lEGMethResult.ModelList
                lEGFilterList.Add(New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = lFilter})
            Next
            Me.ExamBoardGradeLK = lEGFilterList
        Else
            Me.ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(Me.AvailableExamBoardGradeLK))
        Me.RaisePropertyChanged("ExamBoardGrade_DisplayName")

        ' This form lookup supplies the display name for AdditionalInformationForm, so that
        ' notification must stay tied to this list.
        Dim lPFMethResult As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await New TortenixFormProxy(Me.UseMaster, False).TortenixFormLookupAsync("")
        Dim lPFFilterList As New List(Of LKTortenixFormViewModel)
        If lPFMethResult.Success Then
            For Each lFilter As LKTortenixFormModel In lPFMethResult.ModelList
                lPFFilterList.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = lFilter})
            Next
            Me.TortenixFormLK = lPFFilterList
        Else
            Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(Me.AvailableTortenixFormLK))
        Me.RaisePropertyChanged("AdditionalInformationForm_DisplayName")

        Dim lRGMethResult As ServerLKModelListReplyContext(Of LKResourceGroupModel) = Await New ResourceGroupProxy(Me.UseMaster, False).ResourceGroupLookupAsync("")
        Dim lRGFilterList As New List(Of LKResourceGroupViewModel)
        If lRGMethResult.Success Then
            For Each lFilter As LKResourceGroupModel In lRGMethResult.ModelList
                lRGFilterList.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = lFilter})
            Next
            Me.ResourceGroupLK = lRGFilterList
        Else
            Me.ResourceGroupLK = New List(Of LKResourceGroupViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(Me.AvailableResourceGroupLK))
        Me.RaisePropertyChanged("ResourceGroup_DisplayName")

        Dim lSTMethResult As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await New ServiceTypeProxy(Me.UseMaster, False).ServiceTypeLookupAsync("")
        Dim lSTFilterList As New List(Of LKServiceTypeViewModel)
        If lSTMethResult.Success Then
            For Each lFilter As LKServiceTypeModel In lSTMethResult.ModelList
                lSTFilterList.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = lFilter})
            Next
            Me.ServiceTypeLK = lSTFilterList
        Else
            Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(Me.AvailableServiceTypeLK))
        Me.RaisePropertyChanged("ServiceType_DisplayName")

        Dim lSMethResult As ServerLKModelListReplyContext(Of LKSubjectModel) = Await New SubjectProxy(Me.UseMaster, False).SubjectLookupAsync("")
        Dim lSFilterList As New List(Of LKSubjectViewModel)
        If lSMethResult.Success Then
            For Each lFilter As LKSubjectModel In lSMethResult.ModelList
                lSFilterList.Add(New LKSubjectViewModel With {.LKSubjectModel = lFilter})
            Next
            Me.SubjectLK = lSFilterList
        Else
            Me.SubjectLK = New List(Of LKSubjectViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(Me.AvailableSubjectLK))
        Me.RaisePropertyChanged("Subject_DisplayName")

        ' This is the last of the ten fetches. Any new lookup added after it must also raise its
        ' notifications before control falls into the label below.
        Dim lVMethResult As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await New VATCodeProxy(Me.UseMaster, False).VATCodeLookupAsync("")
        Dim lVFilterList As New List(Of LKVATCodeViewModel)
        If lVMethResult.Success Then
            For Each lFilter As LKVATCodeModel In lVMethResult.ModelList
                lVFilterList.Add(New LKVATCodeViewModel With {.LKVATCodeModel = lFilter})
            Next
            Me.VATCodeLK = lVFilterList
        Else
            Me.VATCodeLK = New List(Of LKVATCodeViewModel)
        End If
        Me.RaisePropertyChanged(NameOf(Me.AvailableVATCodeLK))
        Me.RaisePropertyChanged("VATCode_DisplayName")

' Reached either after all ten lookups have been assigned or straight from the dependency check.
LoadLookupsAsync_SetLoaded:

        ' Set only after every assignment has finished, so a caller that sees True can rely on all
        ' ten lists having been replaced in this run.
        Me.LookupsLoaded = True

        lRetVal = True

' The early cached exit jumps here, skipping the flag assignment, which is already True in that
' case.
LoadLookupsAsync_Done:

        Return lRetVal

    End Function

#End Region

End Class
