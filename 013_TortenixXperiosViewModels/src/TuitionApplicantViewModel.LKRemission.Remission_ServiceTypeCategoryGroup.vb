Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region "ServiceTypeCategoryGroup"
    ''' <summary>
    ''' Each member is a single bit, so categories combine in one Integer. For example,
    ''' CentreTuition plus Exams is 1 + 128 = 129. New members must be further powers of two,
    ''' and renumbering would change the meaning of stored values.
    ''' </summary>
    <Flags>
    Enum ServiceTypeCategoryGroupFlags As Integer
        CentreTuition = 1
        SchoolTuition = 2
        HomeTuition = 4
        GroupMembership = 8
        ResourceHire = 16
        Auditions = 32
        Events = 64
        Exams = 128
        Studies = 256
    End Enum
#Region " Format "
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#End Region

#Region " Label "

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#End Region

#Region " Visible "

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths










#End Region


#End Region

End Class
