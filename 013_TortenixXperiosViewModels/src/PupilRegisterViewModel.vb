''' <summary>
''' Carries data for a pupil register view as plain auto-properties with no logic of their own. The
''' collection holds a list of per-pupil entries, one ActivityPlanYearViewModel, and fifty-three
''' separate date strings, Diary01Date through Diary53Date. Each PupilRegisterViewModel entry pairs
''' one TuitionApplicantViewModel with a list of DiaryViewModel items. Nothing here ties the length
''' of an entry's diary list to the fifty-three date slots, so callers must keep any such
''' correspondence themselves.
''' </summary>
Public Class PupilRegisterViewModelCollection
    Public Property PupilRegisterViewModelList As List(Of PupilRegisterViewModel)
    Public Property ActivityPlanYearViewModel As ActivityPlanYearViewModel
    ''' <summary>
    ''' The dates are held as strings, not DateTime values, so whatever text is stored reaches
    ''' consumers unchanged; every slot is Nothing until assigned.
    ''' </summary>
    Public Property Diary01Date As String
    Public Property Diary02Date As String
    Public Property Diary03Date As String
    Public Property Diary04Date As String
    Public Property Diary05Date As String
    Public Property Diary06Date As String
    Public Property Diary07Date As String
    Public Property Diary08Date As String
    Public Property Diary09Date As String
    Public Property Diary10Date As String
    Public Property Diary11Date As String
    Public Property Diary12Date As String
    Public Property Diary13Date As String
    Public Property Diary14Date As String
    Public Property Diary15Date As String
    Public Property Diary16Date As String
    Public Property Diary17Date As String
    Public Property Diary18Date As String
    Public Property Diary19Date As String
    Public Property Diary20Date As String
    Public Property Diary21Date As String
    Public Property Diary22Date As String
    Public Property Diary23Date As String
    Public Property Diary24Date As String
    Public Property Diary25Date As String
    Public Property Diary26Date As String
    Public Property Diary27Date As String
    Public Property Diary28Date As String
    Public Property Diary29Date As String
    Public Property Diary30Date As String
    Public Property Diary31Date As String
    Public Property Diary32Date As String
    Public Property Diary33Date As String
    Public Property Diary34Date As String
    Public Property Diary35Date As String
    Public Property Diary36Date As String
    Public Property Diary37Date As String
    Public Property Diary38Date As String
    Public Property Diary39Date As String
    Public Property Diary40Date As String
    Public Property Diary41Date As String
    Public Property Diary42Date As String
    Public Property Diary43Date As String
    Public Property Diary44Date As String
    Public Property Diary45Date As String
    Public Property Diary46Date As String
    Public Property Diary47Date As String
    Public Property Diary48Date As String
    Public Property Diary49Date As String
    Public Property Diary50Date As String
    Public Property Diary51Date As String
    Public Property Diary52Date As String
    Public Property Diary53Date As String

End Class

''' <summary>
''' Both properties start as Nothing, so code reading DiaryViewModelList must assign a list first.
''' </summary>
Public Class PupilRegisterViewModel
    Public Property TuitionApplicantViewModel As TuitionApplicantViewModel
    Public Property DiaryViewModelList As List(Of DiaryViewModel)

End Class
