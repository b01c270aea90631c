' Represents a report Band in the designer as a canvas that cannot be selected. It spans the owner
' canvas's full width and takes the band's stored height.
Imports System.Windows

Namespace ReportDesignControls
	Public Class DesignUIBand
		Inherits DesignUIBase

#Region "Members"
		Private m_Band As Band
#End Region

#Region "Accessors"
		Protected Friend ReadOnly Property Band As Band
			Get
				Return m_Band
			End Get
		End Property
#End Region

#Region "Constructor"
		Public Sub New(ParentCanvas As Controls.Canvas, OwnerCanvas As Controls.Canvas, Band As Band)
			MyBase.New(ParentCanvas, OwnerCanvas)
			m_Band = Band
			Name = Band.Name
			IsSelectable = False
			' The band must be stored before these calls, because SetObjectAttributes reads
			' Band.Height.
			DefineObject()
			SetObjectAttributes()
		End Sub
#End Region

#Region "Setup"
		Protected Friend Sub DefineObject()
			' Width is read once, at construction, so later changes to the owner canvas width are
			' not followed.
			Width = OwnerCanvas.Width
		End Sub

		Protected Friend Sub SetObjectAttributes()
			Height = Band.Height
		End Sub
#End Region

	End Class
End Namespace
