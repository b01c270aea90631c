' Positions generated header and footer fields of the wizard's report by copying the offsets of
' the detail fields they name. The design is a chain of segments linked through each first
' ChildBands entry, and the deepest segment's first Detail holds the reference fields. Every
' lookup walks that chain again from the top.
Imports Tortenix.Insight.ReportTypes
Imports Tortenix.Connector

Partial Public Class frmReportWizard
    Inherits Tortenix.CoreV4.frmBase

#Region "Other Locals"

    ''' <summary>
    ''' Each page-header text field with a LinkedDetailField is placed 40 units below the linked
    ''' detail field at the same horizontal offset, and its sub-area only grows to fit. Example: a
    ''' detail field at vertical 15, horizontal 200 puts the header field at 55, 200; with height 20
    ''' the sub-area needs at least 75.
    ''' </summary>
    Private Sub AssignPageHeaderFieldPositions()
        Dim oHeader As Header = Me.ReportDocument.Design.PageHeader

        For Each oSubArea As SubArea In Me.ReportDocument.Design.PageHeader.SubAreas
            For Each oDispObject As DisplayObject In oSubArea.DisplayObjects
                If oDispObject.DisplayObjectType = DisplayObjectTypeEnum.TextField Then
                    Dim tf As TextField = CType(oDispObject, TextField)
                    If tf.LinkedDetailField <> "" Then
                        oDispObject.VertOffset = CShort(FindLinkedFieldVOffset(tf.LinkedDetailField) + 40)
                        oDispObject.HorizOffset = CShort(FindLinkedFieldHOffset(tf.LinkedDetailField))
                        If oSubArea.Height < oDispObject.VertOffset + oDispObject.Height Then
                            oSubArea.Height = CShort(oDispObject.VertOffset + oDispObject.Height)
                        End If
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns the horizontal offset of the first detail field with this name, searching sub-areas
    ''' in order, or 0 when none matches.
    ''' </summary>
    Private Function FindLinkedFieldHOffset(ByVal FieldName As String) As Integer
        Dim oDetail As Detail = Me.GetReportDetailSegmentDesign

        For Each oArea As SubArea In oDetail.SubAreas
            For Each oDispObject As DisplayObject In oArea.DisplayObjects
                If oDispObject.Name = FieldName Then
                    Return oDispObject.HorizOffset
                End If
            Next
        Next

        Return 0
    End Function

    Private Function FindLinkedFieldVOffset(ByVal FieldName As String) As Integer
        Dim oDetail As Detail = Me.GetReportDetailSegmentDesign

        For Each oArea As SubArea In oDetail.SubAreas
            For Each oDispObject As DisplayObject In oArea.DisplayObjects
                If oDispObject.Name = FieldName Then
                    Return oDispObject.VertOffset
                End If
            Next
        Next

        Return 0
    End Function

    ''' <summary>
    ''' Visits the footer of each segment on the first-child chain, starting with the design itself,
    ''' and puts each summary field 30 units below its named detail field, at the same horizontal
    ''' offset.
    ''' </summary>
    Private Sub AssignSummaryFieldPositions()
        Dim oDetail As Detail = Me.GetReportDetailSegmentDesign
        Dim oSegment As SegmentBase

        oSegment = Me.ReportDocument.Design
        While Not oSegment Is Nothing
            'Assign the summary fields location...
            For Each oArea As SubArea In oSegment.Footer.SubAreas
                For Each oDispObject As DisplayObject In oArea.DisplayObjects
                    If TypeOf oDispObject Is SummaryField Then
                        For Each oDetArea As SubArea In oDetail.SubAreas
                            ' Every detail display object is read as a BaseField here. Exit For
                            ' leaves only the current detail sub-area, so a same-named field in a
                            ' later sub-area overwrites the position.
                            For Each oDetField As BaseField In oDetArea.DisplayObjects
                                If oDetField.Name = CType(oDispObject, SummaryField).DetailFieldName Then
                                    oDispObject.VertOffset = CShort(oDetField.VertOffset + 30)
                                    oDispObject.HorizOffset = oDetField.HorizOffset
                                    Exit For
                                End If
                            Next
                        Next
                    End If
                Next
            Next

            If oSegment.ChildBands.Count <> 0 Then
                oSegment = oSegment.ChildBands(0)
            Else
                oSegment = Nothing
            End If
        End While

    End Sub

    ''' <summary>
    ''' Follows ChildBands(0) down to the first segment with no child bands and returns its first
    ''' Detail. Example: design, group A, group B with no children gives B.Details(0). Nothing is
    ''' returned when the design is Nothing.
    ''' </summary>
    Private Function GetReportDetailSegmentDesign() As Detail
        Dim oSegment As SegmentBase
        oSegment = Me.ReportDocument.Design
        While Not oSegment Is Nothing
            If oSegment.ChildBands.Count <> 0 Then
                oSegment = oSegment.ChildBands(0)
            Else
                Return oSegment.Details(0)
            End If
        End While
        Return Nothing
    End Function

    ''' <summary>
    ''' Counts the steps down the first-child chain: a design with two nested groups gives 2, a
    ''' design with none gives 0.
    ''' </summary>
    Private Function GetReportBandCount() As Integer
        Dim iCount As Integer = 0
        Dim oSegment As SegmentBase
        oSegment = Me.ReportDocument.Design
        While Not oSegment Is Nothing
            If oSegment.ChildBands.Count <> 0 Then
                oSegment = oSegment.ChildBands(0)
                iCount += 1
            Else
                Return iCount
            End If
        End While
        Return 0
    End Function

#End Region

#Region "Properties"

    Protected Friend Class ReportDesignField
        Enum ReportDesignFieldTypeEnum
            SummaryCollection
            FieldData
            GroupField
            SummaryField
        End Enum
        Protected Friend FieldType As ReportDesignFieldTypeEnum
        Protected Friend FieldName As String
        Protected Friend FieldDataType As Type
        Protected Friend FieldMaxLength As Integer
        Protected Friend FieldIsRtf As Integer

        Protected Friend Sub New(ByVal FieldType As ReportDesignFieldTypeEnum, ByVal FieldName As String, _
                                 ByVal DataType As Type, ByVal MaxLength As Integer, ByVal isRTF As Boolean)
            Me.FieldType = FieldType
            Me.FieldName = FieldName
            Me.FieldDataType = DataType
            Me.FieldMaxLength = MaxLength
            ' CInt of a Boolean stores -1 for True and 0 for False.
            Me.FieldIsRtf = CInt(isRTF)
        End Sub
    End Class

#End Region

End Class
