' Display object that places an embedded sub report, named after the InsightSubReport it wraps,
' with data, growth and evaluation-stage settings. The constructor applies SetDefaults after
' storing the sub report, and CloneSubReport copies the common display state before these fields.
Imports System.ComponentModel

Public Class SubReport
    Inherits DisplayObject

    Private m_Data As Object

    <Category("Data"),
     Browsable(True),
     [ReadOnly](False),
     Description("The datasource column name bound to this field")>
    Public Property Data() As Object
        Get
            Return m_Data
        End Get
        Set(ByVal Value As Object)
            m_Data = Value
        End Set
    End Property

    <Category("Behavior"),
     Browsable(True),
     [ReadOnly](False),
     Description("Set to true if field width can grow to fit content")>
    Public Property WidthCanGrow() As Boolean

    <Category("Behavior"),
     Browsable(True),
     [ReadOnly](False),
     Description("Set to true if field height can grow to fit content")>
    Public Property HeightCanGrow() As Boolean

    <Category("Design"),
     Browsable(True),
     [ReadOnly](False),
     Description("The stage of the report production when the data is evaluated")>
    Public Property EvaluateDuring() As ReportStageEnum

    Public Property InsightSubReport As InsightSubReport

    Public Sub New(ByVal Parent As SubArea,
                   ByVal InsightSubReport As InsightSubReport)

        ' InsightSubReport must not be Nothing, since its Name is read for the base constructor.
        MyBase.New(Parent, DisplayObjectTypeEnum.SubReport, InsightSubReport.Name)
        Me.InsightSubReport = InsightSubReport
        Me.SetDefaults()
    End Sub

    ''' <summary>
    ''' Base defaults come first so the data and growth values set here win; EvaluateDuring is not
    ''' reset and keeps its current value.
    ''' </summary>
    Protected Friend Sub SetDefaults()
        MyBase.SetDefaults()

        ' Data starts as an empty string, not Nothing.
        Me.Data = ""
        Me.HeightCanGrow = False
        Me.WidthCanGrow = False
    End Sub

    Public Sub CloneSubReport(ByVal ClonedSubReport As SubReport)
        Me.CloneDisplayObject(ClonedSubReport)
        With ClonedSubReport
            .Data = Me.Data
            .WidthCanGrow = Me.WidthCanGrow
            .HeightCanGrow = Me.HeightCanGrow
            .EvaluateDuring = Me.EvaluateDuring
            .InsightSubReport = Me.InsightSubReport
        End With
    End Sub

    Public Overrides Function GetCommonClassType() As System.Type
        Return GetType(SubReport)
    End Function

End Class
