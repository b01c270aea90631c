' Manages a collection of non-working-time view models. It handles year navigation commands, loads
' lookups for an academic year, and fetches single items or filtered lists through a
' NonWorkingTimeProxy. LoadItemsAsync chooses a parent ID from NonWorkingTimeType and shares
' ProcessedLookups across calls, so each parent and year pair is fetched once. Both lookup methods
' wrap each model in a NonWorkingTimeViewModel and initialise it before using it.
Imports Tortenix.Xperios.Client.Http
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class NonWorkingTimeViewModelCollection
    Inherits ListBaseViewModelCollection(Of NonWorkingTimeViewModel)

#Region "Command Processing"
    Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext)

        Select Case CStr(Param)
            Case "NextYear"
                ' Only shifts the year number by one in either direction, with no bounds check
                ' here; any other command string goes to the base class.
                Me.AcademicYearNo = Me.AcademicYearNo + 1
                Return New CommandReplyContext(True)

            Case "PreviousYear"
                Me.AcademicYearNo = Me.AcademicYearNo - 1
                Return New CommandReplyContext(True)

            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)

        End Select
    End Function

#End Region

#Region "DataBinding"

    Public Overloads Async Function LoadItemsAsync(ByVal AcademicYear As Guid) As Task(Of ServerReplyContext)

        Dim ParentID As Guid

        ' ServiceType and RecurrencePerson take their parent from this collection's own
        ' properties. Every other type shares one fixed GUID, so those lookups are cached per year
        ' only.
        If NonWorkingTimeType = NonWorkingTimeTypeEnum.ServiceType Then
            ParentID = Me.ServiceType
        ElseIf NonWorkingTimeType = NonWorkingTimeTypeEnum.RecurrencePerson Then
            ParentID = Me.ContactID
        Else
            ParentID = Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF")
        End If

        Dim Key = Tuple.Create(ParentID, AcademicYear)

        ' The key is recorded before the fetch. A later call with the same parent and year skips
        ' the request even when this attempt failed.
        If Not ProcessedLookups.Contains(Key) Then
            ProcessedLookups.Add(Key)

            If NonWorkingTimeType = NonWorkingTimeTypeEnum.ServiceType Then
                Dim SRC = Await Me.GetLookupByAcademicYearServiceTypeAsync(AcademicYear, ParentID, False)

                If Not SRC.Success Then
                    ' Failures are shown to the user here rather than passed back, since every
                    ' branch ends by returning a new ServerReplyContext.
                    DisplayErrorMessage("LoadAsync Non Working Time", SRC.ErrorContext, True, Nothing)
                End If

            ElseIf NonWorkingTimeType = NonWorkingTimeTypeEnum.RecurrencePerson Then
                Dim SRC = Await Me.GetLookupByAcademicYearContactIDAsync(AcademicYear, ParentID, False)

                If Not SRC.Success Then
                    DisplayErrorMessage("LoadAsync Non Working Time", SRC.ErrorContext, True, Nothing)
                End If

            Else
                Dim SRC = Await Me.GetLookupByAcademicYearAsync(AcademicYear, False)

                If Not SRC.Success Then
                    DisplayErrorMessage("LoadAsync Non Working Time", SRC.ErrorContext, True, Nothing)
                End If

            End If

        End If

        Return New ServerReplyContext

    End Function


#End Region

#Region "Lookup"

    Public Overloads Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of NonWorkingTimeViewModel))

        Dim RVal = New ServerObjectReplyContext(Of NonWorkingTimeViewModel)

        Using MyProxy = New NonWorkingTimeProxy(Me.UseMaster, False)
            Dim SRC = Await MyProxy.NonWorkingTimeLookupItemAsync(ID)

            If Not SRC.Success Then
                ' On failure the reply carries the error, and neither the current item nor the
                ' list is changed.
                RVal.SetError(SRC.ErrorContext, "")
                Return RVal
            End If

            Dim Val = New NonWorkingTimeViewModel(Me, True, Nothing, New LKNonWorkingTimeViewModel() With {.LKNonWorkingTimeModel = SRC.Model}, False)
            Dim SRC1 = Await Val.InitialiseDataloadAsync

            RVal.ReplyObject = Val

            ' The new item becomes the current list item only after its data load has been
            ' awaited.
            Await Me.SetCurrentListItemAsync(Val)

            Return RVal

        End Using

    End Function


    Public Overloads Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' With ClearList False, the fetched items are added to the existing ones.
        If ClearList Then VmList.Clear()

        Using MyProxy = New NonWorkingTimeProxy(Me.UseMaster, False)

            Dim SRC = Await MyProxy.NonWorkingTimeLookupAsync(Predicate)
            If Not SRC.Success Then
                ' An early return skips RefreshCollectionList, so a cleared list stays empty.
                Return SRC.ToServerReplyContext
            End If

            For Each i In SRC.ModelList
                Dim Val = New NonWorkingTimeViewModel(Me, True, Nothing, New LKNonWorkingTimeViewModel() With {.LKNonWorkingTimeModel = i}, False)
                Await Val.InitialiseDataloadAsync
            Next

        End Using

        ' Selects the first record once every item has been initialised.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.FirstRecord)

        Return New ServerReplyContext

    End Function

#End Region

End Class
