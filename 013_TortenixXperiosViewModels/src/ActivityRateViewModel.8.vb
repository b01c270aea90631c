' Decides, before saving an activity rate, whether to offer the user a translation refresh, and
' dispatches the view's named commands. OKToSaveAsync asks only when the item is modified, no sync
' has run and the activity rate has changed, and returns the sync reply if the user accepts.
' ProcessCommandAsync handles the translation toggle, refresh, charge addition and charge
' deletion, and passes other commands to the base class. Both refresh paths go through
' SyncTranslationsAsync.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ActivityRateViewModel

#Region "Methods"
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)
        ' This fresh reply is returned unchanged when no question is asked or the user answers no;
        ' only a yes replaces it with the sync reply.
        Dim rc As ServerReplyContext = New ServerReplyContext()

        If Me.ItemModel.IsModified AndAlso Not Me.HasSyncRun AndAlso Me.HasActivityRateChanged Then
            If Await BaseViewModel.QuestionAsync(XperiosLanguage.GetLanguageString("RefreshTranslations_Header", "RefreshAsync Translations?"), XperiosLanguage.GetLanguageString("ActivityRateRefreshTranslations_Question", "Translations have not be refreshed and may not match with your Charge name. Press 'yes' to refresh before saving.")) Then
                Dim srl As Core.ServerReplyContext = Await Me.SyncTranslationsAsync()

                rc = srl
            End If
        End If

        Return rc
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Dim rc As CommandReplyContext
        Select Case CStr(Param)
            Case "OverrideTranslation"
                ' Flips the flag and always reports the command as processed.
                Me.OverrideTranslation = Not Me.OverrideTranslation
                rc = New CommandReplyContext(True)

            Case "RefreshTranslation"
                Dim srl As ServerReplyContext = Await Me.SyncTranslationsAsync()

                rc = srl.ToCommandReplyContext(True)

            Case "AddCharge"
                Dim baseRC As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)

                rc = baseRC

                ' The academic-year follow-up runs only if the base class processed the charge
                ' addition.
                If rc.CommandProcessed Then
                    Dim m_ActivityRateChargeViewModelCollection As List(Of LKAcademicYearModel) = New List(Of LKAcademicYearModel)
                    Dim m_AcademicYearProxy As AcademicYearProxy = New AcademicYearProxy()

                    Dim msrlty As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await m_AcademicYearProxy.AcademicYearLookupAsync("")
                    ' If the lookup fails, the list stays empty, so no academic year is assigned
                    ' below.
                    If msrlty.Success Then m_ActivityRateChargeViewModelCollection = msrlty.ModelList

                    Dim x_AcademicYears As List(Of LKAcademicYearModel) = m_ActivityRateChargeViewModelCollection.Where(Function(x) x.AcademicYearNo >= XperiosViewModel.CurrentAcademicYearNo).ToList

                    ' Each year from the current one onward that has no charge row yet is written
                    ' in turn to the same property, so the value left is the last such year in
                    ' lookup order.
                    For Each ay In x_AcademicYears
                        If Not Me.ActivityRateChargeViewModelCollection.VmList.Any(Function(x) x.AcademicYear = ay.AcademicYear) Then
                            Me.AddActivityRateCharge.AcademicYear = ay.AcademicYear
                        End If
                    Next

                    Me.ActivityRateChargeViewModelCollection.RefreshCollectionList()
                End If

            Case "DeleteCharge"
                Me.ActivityRateChargeViewModelCollection.CurrentListViewModel.ItemModel.MarkAllAsDeleted()
                Me.ActivityRateChargeViewModelCollection.RefreshCollectionList()
                Me.Modified = True

                rc = New CommandReplyContext(True)

            Case Else
                ' Any other command, including unrecognised ones, is handled by the base class.
                Dim baseRC As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)

                rc = baseRC

        End Select

        Return rc
    End Function
#End Region

End Class
