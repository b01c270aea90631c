' Declares nested enums, one per activity kind, whose members name tabs; with no explicit values,
' each member's integer is its position, counting from zero.
Imports System.Collections.Concurrent
Imports Azure.Core
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK
Imports VelneNor.SDKCore.Command
Imports VelneNor.SDKCore.Responses

#Region "Diary"

Partial Public MustInherit Class PupilActivityViewModel
    Implements IPupilActivityViewModel

    ''' <summary>
    ''' Members take values 0 through 6, so Journal is 6 here.
    ''' </summary>
    Public Enum StudyViewTabsEnum
        Detail
        Finance
        AdditionalInformation
        Evidence
        Experience
        Reason
        Journal
    End Enum

    ''' <summary>
    ''' With only four members, Journal is 3 here rather than 6, so the same member name does not
    ''' carry the same number across these enums.
    ''' </summary>
    Public Enum HireViewTabsEnum
        Detail
        Finance
        AdditionalInformation
        Journal
    End Enum

    'Type tabs that can be in activity module
    Public Enum GroupViewTabsEnum
        Detail
        Finance
        AdditionalInformation
        Evidence
        Experience
        Reason
        Journal
        ''' <summary>
        ''' Diary is appended after Journal and has value 7, as in the event enum.
        ''' </summary>
        Diary
    End Enum

    Public Enum ExamSessionViewTabsEnum
        Detail
        Finance
        AdditionalInformation
        Evidence
        Experience
        Reason
        Journal
    End Enum

    Public Enum EventViewTabsEnum
        Detail
        Finance
        AdditionalInformation
        Evidence
        Experience
        Reason
        Journal
        Diary
    End Enum

    Public Enum AuditionViewTabsEnum
        Detail
        Finance
        AdditionalInformation
        Evidence
        Experience
        Reason
        Journal
    End Enum

    ''' <summary>
    ''' Journal comes before Evidence in this enum, giving Journal 3, Evidence 4 and Diary 5.
    ''' </summary>
    Public Enum TuitionViewTabsEnum
        Detail
        Finance
        AdditionalInformation
        Journal
        Evidence
        Diary
    End Enum

End Class
#End Region
