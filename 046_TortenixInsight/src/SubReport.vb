' A display object that places a sub report definition inside a sub area. The constructor takes
' its name from the definition, stores the definition, and then resets the data and grow flags
' through SetDefaults. CloneSubReport copies the display-object state first and then the local
' fields, and the definition is shared by reference rather than copied.
Option Explicit On
Imports System.Drawing.Design
Imports System.ComponentModel

Public Class SubReport
    Inherits DisplayObject

    Private m_Data As Object
    <CategoryAttribute("Data"), _
        BrowsableAttribute(True), _
        ReadOnlyAttribute(False), _
        DescriptionAttribute("The datasource column name bound to this field")> _
    Public Property Data() As Object
        Get
            Return m_Data

        End Get
        Set(ByVal value As Object)
            m_Data = value
        End Set
    End Property

    Private m_WidthCanGrow As Boolean
    <CategoryAttribute("Behavior"), _
        BrowsableAttribute(True), _
        ReadOnlyAttribute(False), _
        DescriptionAttribute("Set to true if field width can grow to fit content")> _
    Public Property WidthCanGrow() As Boolean
        Get
            Return m_WidthCanGrow
        End Get
        Set(ByVal Value As Boolean)
            m_WidthCanGrow = Value
        End Set
    End Property

    Private m_HeightCanGrow As Boolean
    <CategoryAttribute("Behavior"), _
        BrowsableAttribute(True), _
        ReadOnlyAttribute(False), _
        DescriptionAttribute("Set to true if field height can grow to fit content")> _
    Public Property HeightCanGrow() As Boolean
        Get
            Return m_HeightCanGrow
        End Get
        Set(ByVal Value As Boolean)
            m_HeightCanGrow = Value
        End Set
    End Property

    Private m_EvaluateDuring As ReportTypes.ReportStageEnum
    <CategoryAttribute("Design"), _
        BrowsableAttribute(True), _
        ReadOnlyAttribute(False), _
        DescriptionAttribute("The stage of the report production when the data is evaluated")> _
    Public Property EvaluateDuring() As ReportTypes.ReportStageEnum
        Get
            Return m_EvaluateDuring
        End Get
        Set(ByVal Value As ReportTypes.ReportStageEnum)
            m_EvaluateDuring = Value
        End Set
    End Property

    Private m_InsightSubReport As InsightSubReport
    Public Property InsightSubReport() As InsightSubReport
        Get
            Return m_InsightSubReport
        End Get
        Set(ByVal value As InsightSubReport)
            m_InsightSubReport = value
        End Set
    End Property


    ''' <summary>
    ''' A sub report displayed in a sub area.
    ''' </summary>
    ''' <param name="Parent">The sub area containing the sub report</param>
    ''' <param name="InsightSubReport">The sub report definition</param>
    Sub New(ByVal Parent As SubArea, ByVal InsightSubReport As InsightSubReport)
        ' The definition's Name is read before anything else, so passing Nothing raises a
        ' NullReferenceException here.
        MyBase.New(Parent, ReportTypes.DisplayObjectTypeEnum.SubReport, InsightSubReport.Name)
        'Allocate objects to this object
        Me.InsightSubReport = InsightSubReport
        ' This runs after the definition is assigned. SetDefaults leaves EvaluateDuring alone, so
        ' a new sub report keeps that enum's default value.
        SetDefaults()
    End Sub

    ''' <summary>
    ''' This method is declared Overloads and not Overrides, so a call made through a
    ''' DisplayObject-typed reference runs only the base version and skips the resets below.
    ''' </summary>
    Protected Friend Overloads Sub SetDefaults()
        MyBase.SetDefaults()
        ' Data is declared as Object but starts as an empty String.
        Data = ""
        HeightCanGrow = False
        WidthCanGrow = False
    End Sub

    ''' <summary>
    ''' Clones this sub report to the passed on cloned sub report
    ''' </summary>
    ''' <param name="ClonedSubReport">The object to clone to</param>
    Public Overloads Sub CloneSubReport(ByVal ClonedSubReport As SubReport)
        ' The base display-object fields are copied before the local ones.
        Call Me.CloneDisplayObject(ClonedSubReport)
        'Local fields
        With ClonedSubReport
            .Data = Data
            .WidthCanGrow = WidthCanGrow
            .HeightCanGrow = HeightCanGrow
            .EvaluateDuring = EvaluateDuring
            ' Both sub reports now point to the same definition object, so a change made through
            ' one shows in the other.
            .InsightSubReport = Me.InsightSubReport
        End With
    End Sub

    ''' <summary>
    ''' Returns SubReport itself, not the runtime type, so subclasses report this type unless they
    ''' override it.
    ''' </summary>
    Public Overrides Function GetCommonClassType() As Type
        Return GetType(SubReport)
    End Function

End Class
