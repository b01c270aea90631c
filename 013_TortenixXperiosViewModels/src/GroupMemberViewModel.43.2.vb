' Reports whether the linked pupil is archived, as a read-only flag.
Public Partial Class GroupMemberViewModel







	<Core.VSEditor("tblPupil", "Archive")>
	Public ReadOnly Property PupilID_Archive As Boolean
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then Return False
			' A missing linked pupil yields False.
			Return If(PupilID_PupilLK?.Archive, False)
		End Get
	End Property



















































End Class
