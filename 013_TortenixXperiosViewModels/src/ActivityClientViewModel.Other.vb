Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.ExtenionMethods
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Base

Partial Public Class PupilActivityViewModelCollection
    Public ReadOnly Property VmTuitionWaitingList As IEnumerable(Of IPupilActivityViewModel)
      Get
        ' The AndAlso keeps the cast from running on non-tuition items. An item flagged
        ' IsTuitionServiceType must still be a TuitionApplicantViewModel, or enumeration
        ' throws InvalidCastException. The query is deferred and re-runs each time it is
        ' enumerated.
        Dim Source = From x In VmList Where x.IsTuitionServiceType AndAlso ((CType(x, TuitionApplicantViewModel).IsInActivity = False))

        If ApplicationSortOrder = ApplicationSortOrderEnum.ApplcationName Then
          Return From x In Source Order By CType(x, IPupilActivityViewModel).FileAsPupilFullNameWithSortCodeAndYearGroup, CType(x, IPupilActivityViewModel).FileAsPupilFullNameWithSortCodeAndYearGroup, CType(x, IPupilActivityViewModel).LatestContractDate
        ElseIf ApplicationSortOrder = ApplicationSortOrderEnum.ApplicationActivity Then
          Return From x In Source Order By CType(x, IPupilActivityViewModel).ActivityType_ButtonLabel, CType(x, IPupilActivityViewModel).LatestContractDate
        ElseIf ApplicationSortOrder = ApplicationSortOrderEnum.ApplicationTeacher Then
          Return From x In Source Order By CType(x, IPupilActivityViewModel).SubGroupName, CType(x, IPupilActivityViewModel).SubGroupName, CType(x, IPupilActivityViewModel).LatestContractDate
        Else
          ' Any other sort order, including one not listed above, falls back to contract date
          ' alone.
          Return From x In Source Order By CType(x, IPupilActivityViewModel).LatestContractDate
        End If

      End Get
    End Property


End Class
