Partial Class TortenixSchedule
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim NewSchoolActivity As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewSchoolActivity")
        Dim Appearance143 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TortenixSchedule))
        Dim AcademicYear As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("AcademicYear")
        Dim Diary As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Diary")
        Dim Appearance144 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance145 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Activities As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Activities")
        Dim Appearance146 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance147 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Provisions As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Provisions")
        Dim Appearance148 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance149 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim NewCentreActivity As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewCentreActivity")
        Dim Appearance150 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance151 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim NewGroupActivity As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGroupActivity")
        Dim Appearance152 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance153 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim NewAllowance As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewAllowance")
        Dim Appearance154 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance155 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim NewExperienceActivity As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewExperienceActivity")
        Dim Appearance156 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance157 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Pupils As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Pupils")
        Dim Appearance158 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance159 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim RemoveActivityPlan As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveActivityPlan")
        Dim Appearance160 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance161 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim NewTuition As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewTuition")
        Dim Appearance162 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance163 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim AddProvision As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddProvision")
        Dim Appearance164 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance165 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim RemoveProvision As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveProvision")
        Dim Appearance166 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance167 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim RemoveRequirement As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveRequirement")
        Dim Appearance168 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance169 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim AddScheduleVariation As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddScheduleVariation")
        Dim Appearance170 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance171 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim AddTeacher As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddTeacher")
        Dim Appearance172 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance173 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim CreateMakeUpLesson As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateMakeUpLesson")
        Dim Appearance174 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance175 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ViewPupilDetails As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewPupilDetails")
        Dim Appearance176 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance177 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim TransferPupil As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TransferPupil")
        Dim Appearance178 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance179 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ViewTuitionHistory As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewTuitionHistory")
        Dim Appearance180 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance181 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim BillingLog As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BillingLog")
        Dim Appearance182 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance183 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ShowHistory As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowHistory")
        Dim Appearance184 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance185 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ShowPupilTimes As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowPupilTimes")
        Dim Appearance186 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance187 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ShowActivityPlanTuition As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowActivityPlanTuition")
        Dim Appearance188 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance189 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ShowBilling As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowBilling")
        Dim Appearance190 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance191 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim WaitingList As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WaitingList")
        Dim Appearance192 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance193 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim RemoveFromList As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveFromList")
        Dim Appearance194 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance195 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim AmendWaitingList As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AmendWaitingList")
        Dim Appearance196 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance197 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EnterFinishDate As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnterFinishDate")
        Dim Appearance198 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance199 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim RemoveSchedule As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveSchedule")
        Dim Appearance200 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance201 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuActivityPlanCentre As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuActivityPlanCentre")
        Dim _Diary As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Diary")
        Dim _Activities As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Activities")
        Dim _NewCentreActivity As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewCentreActivity")
        Dim _RemoveActivityPlan As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveActivityPlan")
        Dim _Provisions As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Provisions")
        Dim _AddProvision As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddProvision")
        Dim _NewTuition As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewTuition")
        Dim _WaitingList As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WaitingList")
        Dim PopupMenuActivityPlanGroup As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuActivityPlanGroup")
        Dim _Diary1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Diary")
        Dim _Activities1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Activities")
        Dim _NewGroupActivity As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGroupActivity")
        Dim _RemoveActivityPlan1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveActivityPlan")
        Dim _Provisions1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Provisions")
        Dim _AddProvision1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddProvision")
        Dim _WaitingList1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WaitingList")
        Dim PopupMenuActivityPlanSchool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuActivityPlanSchool")
        Dim _Diary2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Diary")
        Dim _Activities2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Activities")
        Dim _NewSchoolActivity As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewSchoolActivity")
        Dim _RemoveActivityPlan2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveActivityPlan")
        Dim _Provisions2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Provisions")
        Dim _AddProvision2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddProvision")
        Dim _NewTuition1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewTuition")
        Dim _WaitingList2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WaitingList")
        Dim PopupMenuActivityPlanTeacher As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuActivityPlanTeacher")
        Dim _Diary3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Diary")
        Dim _Activities3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Activities")
        Dim _NewSchoolActivity1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewSchoolActivity")
        Dim _NewCentreActivity1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewCentreActivity")
        Dim _NewGroupActivity1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGroupActivity")
        Dim _NewAllowance As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewAllowance")
        Dim _RemoveActivityPlan3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveActivityPlan")
        Dim _Provisions3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Provisions")
        Dim _AddProvision3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddProvision")
        Dim _NewTuition3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewTuition")
        Dim _WaitingList3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WaitingList")
        Dim PopupMenuProvision As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuProvision")
        Dim _RemoveProvision As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveProvision")
        Dim _Pupils As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Pupils")
        Dim PopupMenuProvisionGroup As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuProvisionGroup")
        Dim _RemoveProvision1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveProvision")
        Dim PopupMenuWaitingList As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuWaitingList")
        Dim _RemoveFromList As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveFromList")
        Dim _AmendWaitingList As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AmendWaitingList")
        Dim PopupMenuPupil As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuPupil")
        Dim _ViewPupilDetails As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewPupilDetails")
        Dim _TransferPupil As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TransferPupil")
        Dim _ShowBilling As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowBilling")
        Dim _EnterFinishDate As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnterFinishDate")
        Dim _NewTuition2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewTuition")
        Dim PopupMenuDiaryList As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuDiaryList")
        Dim _CreateMakeUpLesson As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateMakeUpLesson")
        Dim PopupMenuCalendar As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuCalendar")
        Dim _Diary4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Diary")
        Dim _Activities4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Activities")
        Dim PopupMenuSchedule As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuSchedule")
        Dim _RemoveSchedule As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveSchedule")
        Dim _AddScheduleVariation As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddScheduleVariation")
        Dim _AddTeacher As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddTeacher")
        Dim RemoveMakeUpLesson As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveMakeUpLesson")
        Dim Appearance202 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance203 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EmailDiaryDateRange As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EmailDiaryDateRange")
        Dim Appearance204 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance205 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim TextDiaryDateRange As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TextDiaryDateRange")
        Dim Appearance206 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance207 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim WriteDiaryDateRange As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WriteDiaryDateRange")
        Dim Appearance208 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim LabelDiaryDateRange As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LabelDiaryDateRange")
        Dim Appearance209 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ExtractDiaryDateRange As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExtractDiaryDateRange")
        Dim Appearance210 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance211 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EmailDiaryEntry As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EmailDiaryEntry")
        Dim Appearance212 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance213 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim TextDiaryEntry As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TextDiaryEntry")
        Dim Appearance214 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance215 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim WriteDiaryEntry As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WriteDiaryEntry")
        Dim Appearance216 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim LabelDiaryEntry As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LabelDiaryEntry")
        Dim Appearance217 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ExtractDiaryEntry As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExtractDiaryEntry")
        Dim Appearance218 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance219 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DiaryPrint As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DiaryPrint")
        Dim Appearance220 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance221 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim AddProvisionMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("AddProvisionMenu")
        Dim Appearance222 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PupilsText As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PupilsText")
        Dim Appearance223 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance224 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PupilsEmail As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PupilsEmail")
        Dim Appearance225 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance226 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PupilsExtract As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PupilsExtract")
        Dim Appearance227 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance228 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ShuffleForward As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShuffleForward")
        Dim Appearance229 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance230 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ShuffleBack As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShuffleBack")
        Dim Appearance231 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance232 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim NewPupilActivity As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewPupilActivity")
        Dim Appearance233 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance234 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim CreateExtraSession As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CreateExtraSession")
        Dim Appearance235 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance236 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim RemoveTuition As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveTuition")
        Dim Appearance237 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance238 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim NonWorkingTime As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NonWorkingTime")
        Dim Appearance239 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance240 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ModuleActivity As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ModuleActivity")
        Dim Appearance241 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance242 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MonthView As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MonthView")
        Dim Appearance243 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DayView As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DayView")
        Dim Appearance244 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim WeekView As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WeekView")
        Dim Appearance245 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim RemoveExtraSession As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveExtraSession")
        Dim Appearance246 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance247 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Provisional As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Provisional")
        Dim Appearance248 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Draft As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Draft")
        Dim Appearance249 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Pending As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Pending")
        Dim Appearance250 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ContractSent As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ContractSent")
        Dim Appearance251 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Confirmed As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Confirmed")
        Dim Appearance252 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupProvisionStatus As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupProvisionStatus")
        Dim _Provisional As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Provisional")
        Dim _Draft As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Draft")
        Dim _Pending As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Pending")
        Dim _ContractSent As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ContractSent")
        Dim _Confirmed As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Confirmed")
        Appearance143.Image = CType(resources.GetObject("Appearance143.Image"), Object)
        CType(NewSchoolActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance143
        CType(NewSchoolActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "School Activity"
        AcademicYear.ControlName = "cbxAcademicYear"
        CType(AcademicYear.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Width = 65
        Appearance144.Image = CType(resources.GetObject("Appearance144.Image"), Object)
        CType(Diary.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance144
        Appearance145.Image = CType(resources.GetObject("Appearance145.Image"), Object)
        CType(Diary.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance145
        CType(Diary.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Diary"
        Appearance146.Image = CType(resources.GetObject("Appearance146.Image"), Object)
        CType(Activities.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance146
        Appearance147.Image = CType(resources.GetObject("Appearance147.Image"), Object)
        CType(Activities.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance147
        CType(Activities.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Schedule"
        Appearance148.Image = CType(resources.GetObject("Appearance148.Image"), Object)
        CType(Provisions.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance148
        Appearance149.Image = CType(resources.GetObject("Appearance149.Image"), Object)
        CType(Provisions.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance149
        CType(Provisions.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Show Provisions"
        Appearance150.Image = CType(resources.GetObject("Appearance150.Image"), Object)
        CType(NewCentreActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance150
        Appearance151.Image = CType(resources.GetObject("Appearance151.Image"), Object)
        CType(NewCentreActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance151
        CType(NewCentreActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Centre Activity"
        Appearance152.Image = CType(resources.GetObject("Appearance152.Image"), Object)
        CType(NewGroupActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance152
        Appearance153.Image = CType(resources.GetObject("Appearance153.Image"), Object)
        CType(NewGroupActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance153
        CType(NewGroupActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Group Activity"
        Appearance154.Image = CType(resources.GetObject("Appearance154.Image"), Object)
        CType(NewAllowance.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance154
        Appearance155.Image = CType(resources.GetObject("Appearance155.Image"), Object)
        CType(NewAllowance.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance155
        CType(NewAllowance.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Allowance"
        Appearance156.Image = CType(resources.GetObject("Appearance156.Image"), Object)
        CType(NewExperienceActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance156
        Appearance157.Image = CType(resources.GetObject("Appearance157.Image"), Object)
        CType(NewExperienceActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance157
        CType(NewExperienceActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "New Experience Activity"
        Appearance158.Image = CType(resources.GetObject("Appearance158.Image"), Object)
        CType(Pupils.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance158
        Appearance159.Image = CType(resources.GetObject("Appearance159.Image"), Object)
        CType(Pupils.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance159
        CType(Pupils.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Pupils"
        Appearance160.Image = CType(resources.GetObject("Appearance160.Image"), Object)
        CType(RemoveActivityPlan.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance160
        Appearance161.Image = CType(resources.GetObject("Appearance161.Image"), Object)
        CType(RemoveActivityPlan.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance161
        CType(RemoveActivityPlan.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Remove Activity"
        Appearance162.Image = CType(resources.GetObject("Appearance162.Image"), Object)
        CType(NewTuition.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance162
        Appearance163.Image = CType(resources.GetObject("Appearance163.Image"), Object)
        CType(NewTuition.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance163
        CType(NewTuition.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Add Pupil Tuition"
        Appearance164.Image = CType(resources.GetObject("Appearance164.Image"), Object)
        CType(AddProvision.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance164
        Appearance165.Image = CType(resources.GetObject("Appearance165.Image"), Object)
        CType(AddProvision.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance165
        CType(AddProvision.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Add Provision"
        Appearance166.Image = CType(resources.GetObject("Appearance166.Image"), Object)
        CType(RemoveProvision.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance166
        Appearance167.Image = CType(resources.GetObject("Appearance167.Image"), Object)
        CType(RemoveProvision.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance167
        CType(RemoveProvision.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Remove Provision"
        Appearance168.Image = CType(resources.GetObject("Appearance168.Image"), Object)
        CType(RemoveRequirement.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance168
        Appearance169.Image = CType(resources.GetObject("Appearance169.Image"), Object)
        CType(RemoveRequirement.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance169
        CType(RemoveRequirement.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Remove Requirement"
        Appearance170.Image = CType(resources.GetObject("Appearance170.Image"), Object)
        CType(AddScheduleVariation.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance170
        Appearance171.Image = CType(resources.GetObject("Appearance171.Image"), Object)
        CType(AddScheduleVariation.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance171
        CType(AddScheduleVariation.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Add Variation"
        Appearance172.Image = CType(resources.GetObject("Appearance172.Image"), Object)
        CType(AddTeacher.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance172
        Appearance173.Image = CType(resources.GetObject("Appearance173.Image"), Object)
        CType(AddTeacher.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance173
        CType(AddTeacher.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Add Teacher"
        Appearance174.Image = CType(resources.GetObject("Appearance174.Image"), Object)
        CType(CreateMakeUpLesson.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance174
        Appearance175.Image = CType(resources.GetObject("Appearance175.Image"), Object)
        CType(CreateMakeUpLesson.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance175
        CType(CreateMakeUpLesson.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Create Make Up Lesson"
        Appearance176.Image = CType(resources.GetObject("Appearance176.Image"), Object)
        CType(ViewPupilDetails.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance176
        Appearance177.Image = CType(resources.GetObject("Appearance177.Image"), Object)
        CType(ViewPupilDetails.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance177
        CType(ViewPupilDetails.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "View Pupil Details"
        Appearance178.Image = CType(resources.GetObject("Appearance178.Image"), Object)
        CType(TransferPupil.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance178
        Appearance179.Image = CType(resources.GetObject("Appearance179.Image"), Object)
        CType(TransferPupil.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance179
        CType(TransferPupil.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Transfer Pupil(s)"
        Appearance180.Image = CType(resources.GetObject("Appearance180.Image"), Object)
        CType(ViewTuitionHistory.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance180
        Appearance181.Image = CType(resources.GetObject("Appearance181.Image"), Object)
        CType(ViewTuitionHistory.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance181
        CType(ViewTuitionHistory.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "View Tuition History"
        Appearance182.Image = CType(resources.GetObject("Appearance182.Image"), Object)
        CType(BillingLog.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance182
        Appearance183.Image = CType(resources.GetObject("Appearance183.Image"), Object)
        CType(BillingLog.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance183
        CType(BillingLog.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Billing Log"
        Appearance184.Image = CType(resources.GetObject("Appearance184.Image"), Object)
        CType(ShowHistory.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance184
        Appearance185.Image = CType(resources.GetObject("Appearance185.Image"), Object)
        CType(ShowHistory.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance185
        CType(ShowHistory.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Show History"
        Appearance186.Image = CType(resources.GetObject("Appearance186.Image"), Object)
        CType(ShowPupilTimes.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance186
        Appearance187.Image = CType(resources.GetObject("Appearance187.Image"), Object)
        CType(ShowPupilTimes.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance187
        CType(ShowPupilTimes.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Show Pupil Times"
        Appearance188.Image = CType(resources.GetObject("Appearance188.Image"), Object)
        CType(ShowActivityPlanTuition.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance188
        Appearance189.Image = CType(resources.GetObject("Appearance189.Image"), Object)
        CType(ShowActivityPlanTuition.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance189
        CType(ShowActivityPlanTuition.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Show Activity Plan Tuition"
        Appearance190.Image = CType(resources.GetObject("Appearance190.Image"), Object)
        CType(ShowBilling.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance190
        Appearance191.Image = CType(resources.GetObject("Appearance191.Image"), Object)
        CType(ShowBilling.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance191
        CType(ShowBilling.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Show Billing"
        Appearance192.Image = CType(resources.GetObject("Appearance192.Image"), Object)
        CType(WaitingList.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance192
        Appearance193.Image = CType(resources.GetObject("Appearance193.Image"), Object)
        CType(WaitingList.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance193
        CType(WaitingList.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Waiting List"
        Appearance194.Image = CType(resources.GetObject("Appearance194.Image"), Object)
        CType(RemoveFromList.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance194
        Appearance195.Image = CType(resources.GetObject("Appearance195.Image"), Object)
        CType(RemoveFromList.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance195
        CType(RemoveFromList.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Remove From List"
        Appearance196.Image = CType(resources.GetObject("Appearance196.Image"), Object)
        CType(AmendWaitingList.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance196
        Appearance197.Image = CType(resources.GetObject("Appearance197.Image"), Object)
        CType(AmendWaitingList.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance197
        CType(AmendWaitingList.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Amend Waiting List"
        Appearance198.Image = CType(resources.GetObject("Appearance198.Image"), Object)
        CType(EnterFinishDate.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance198
        Appearance199.Image = CType(resources.GetObject("Appearance199.Image"), Object)
        CType(EnterFinishDate.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance199
        CType(EnterFinishDate.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Enter Finish Date"
        Appearance200.Image = CType(resources.GetObject("Appearance200.Image"), Object)
        CType(RemoveSchedule.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance200
        Appearance201.Image = CType(resources.GetObject("Appearance201.Image"), Object)
        CType(RemoveSchedule.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance201
        CType(RemoveSchedule.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Remove Variation"
        CType(PopupMenuActivityPlanCentre.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "PopupMenuActivityPlanCentre"
        PopupMenuActivityPlanCentre.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {_Diary, _Activities, _NewCentreActivity, _RemoveActivityPlan, _Provisions, _AddProvision, _NewTuition, _WaitingList})
        CType(PopupMenuActivityPlanGroup.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "PopupMenuActivityPlanGroup"
        PopupMenuActivityPlanGroup.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {_Diary1, _Activities1, _NewGroupActivity, _RemoveActivityPlan1, _Provisions1, _AddProvision1, _WaitingList1})
        CType(PopupMenuActivityPlanSchool.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "PopupMenuActivityPlanSchool"
        PopupMenuActivityPlanSchool.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {_Diary2, _Activities2, _NewSchoolActivity, _RemoveActivityPlan2, _Provisions2, _AddProvision2, _NewTuition1, _WaitingList2})
        CType(PopupMenuActivityPlanTeacher.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "PopupMenuActivityPlanTeacher"
        PopupMenuActivityPlanTeacher.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {_Diary3, _Activities3, _NewSchoolActivity1, _NewCentreActivity1, _NewGroupActivity1, _NewAllowance, _RemoveActivityPlan3, _Provisions3, _AddProvision3, _NewTuition3, _WaitingList3})
        CType(PopupMenuProvision.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "PopupMenuProvision"
        PopupMenuProvision.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {_RemoveProvision, _Pupils})
        CType(PopupMenuProvisionGroup.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "PopupMenuProvisionGroup"
        PopupMenuProvisionGroup.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {_RemoveProvision1})
        CType(PopupMenuWaitingList.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "PopupMenuWaitingList"
        PopupMenuWaitingList.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {_RemoveFromList, _AmendWaitingList})
        CType(PopupMenuPupil.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "PopupMenuPupil"
        PopupMenuPupil.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {_ViewPupilDetails, _TransferPupil, _ShowBilling, _EnterFinishDate, _NewTuition2})
        CType(PopupMenuDiaryList.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "PopupMenuDiaryList"
        PopupMenuDiaryList.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {_CreateMakeUpLesson})
        CType(PopupMenuCalendar.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "PopupMenuCalendar"
        PopupMenuCalendar.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {_Diary4, _Activities4})
        CType(PopupMenuSchedule.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "PopupMenuSchedule"
        PopupMenuSchedule.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {_RemoveSchedule, _AddScheduleVariation, _AddTeacher})
        Appearance202.Image = CType(resources.GetObject("Appearance202.Image"), Object)
        CType(RemoveMakeUpLesson.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance202
        Appearance203.Image = CType(resources.GetObject("Appearance203.Image"), Object)
        CType(RemoveMakeUpLesson.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance203
        CType(RemoveMakeUpLesson.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Remove Make Up Lesson"
        Appearance204.Image = CType(resources.GetObject("Appearance204.Image"), Object)
        CType(EmailDiaryDateRange.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance204
        Appearance205.Image = CType(resources.GetObject("Appearance205.Image"), Object)
        CType(EmailDiaryDateRange.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance205
        CType(EmailDiaryDateRange.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Email"
        Appearance206.Image = CType(resources.GetObject("Appearance206.Image"), Object)
        CType(TextDiaryDateRange.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance206
        Appearance207.Image = CType(resources.GetObject("Appearance207.Image"), Object)
        CType(TextDiaryDateRange.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance207
        CType(TextDiaryDateRange.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Text Teachers"
        Appearance208.Image = CType(resources.GetObject("Appearance208.Image"), Object)
        CType(WriteDiaryDateRange.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance208
        CType(WriteDiaryDateRange.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Write"
        Appearance209.Image = CType(resources.GetObject("Appearance209.Image"), Object)
        CType(LabelDiaryDateRange.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance209
        CType(LabelDiaryDateRange.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Label"
        Appearance210.Image = CType(resources.GetObject("Appearance210.Image"), Object)
        CType(ExtractDiaryDateRange.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance210
        Appearance211.Image = CType(resources.GetObject("Appearance211.Image"), Object)
        CType(ExtractDiaryDateRange.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance211
        CType(ExtractDiaryDateRange.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Extract"
        Appearance212.Image = CType(resources.GetObject("Appearance212.Image"), Object)
        CType(EmailDiaryEntry.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance212
        Appearance213.Image = CType(resources.GetObject("Appearance213.Image"), Object)
        CType(EmailDiaryEntry.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance213
        CType(EmailDiaryEntry.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Email"
        Appearance214.Image = CType(resources.GetObject("Appearance214.Image"), Object)
        CType(TextDiaryEntry.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance214
        Appearance215.Image = CType(resources.GetObject("Appearance215.Image"), Object)
        CType(TextDiaryEntry.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance215
        CType(TextDiaryEntry.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Text Teachers"
        Appearance216.Image = CType(resources.GetObject("Appearance216.Image"), Object)
        CType(WriteDiaryEntry.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance216
        CType(WriteDiaryEntry.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Write"
        Appearance217.Image = CType(resources.GetObject("Appearance217.Image"), Object)
        CType(LabelDiaryEntry.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance217
        CType(LabelDiaryEntry.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Label"
        Appearance218.Image = CType(resources.GetObject("Appearance218.Image"), Object)
        CType(ExtractDiaryEntry.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance218
        Appearance219.Image = CType(resources.GetObject("Appearance219.Image"), Object)
        CType(ExtractDiaryEntry.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance219
        CType(ExtractDiaryEntry.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Extract"
        Appearance220.Image = CType(resources.GetObject("Appearance220.Image"), Object)
        CType(DiaryPrint.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance220
        Appearance221.Image = CType(resources.GetObject("Appearance221.Image"), Object)
        CType(DiaryPrint.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance221
        CType(DiaryPrint.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Print Diary"
        CType(AddProvisionMenu.InstanceProps, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Add Provision"
        Appearance222.Image = CType(resources.GetObject("Appearance222.Image"), Object)
        CType(AddProvisionMenu.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance222
        CType(AddProvisionMenu.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Add Provision"
        Appearance223.Image = CType(resources.GetObject("Appearance223.Image"), Object)
        CType(PupilsText.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance223
        Appearance224.Image = CType(resources.GetObject("Appearance224.Image"), Object)
        CType(PupilsText.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance224
        CType(PupilsText.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Text Pupils"
        Appearance225.Image = CType(resources.GetObject("Appearance225.Image"), Object)
        CType(PupilsEmail.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance225
        Appearance226.Image = CType(resources.GetObject("Appearance226.Image"), Object)
        CType(PupilsEmail.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance226
        CType(PupilsEmail.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Email Pupils"
        Appearance227.Image = CType(resources.GetObject("Appearance227.Image"), Object)
        CType(PupilsExtract.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance227
        Appearance228.Image = CType(resources.GetObject("Appearance228.Image"), Object)
        CType(PupilsExtract.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance228
        CType(PupilsExtract.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Extract Pupils"
        Appearance229.Image = CType(resources.GetObject("Appearance229.Image"), Object)
        CType(ShuffleForward.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance229
        Appearance230.Image = CType(resources.GetObject("Appearance230.Image"), Object)
        CType(ShuffleForward.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance230
        CType(ShuffleForward.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Shuffle Forward"
        Appearance231.Image = CType(resources.GetObject("Appearance231.Image"), Object)
        CType(ShuffleBack.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance231
        Appearance232.Image = CType(resources.GetObject("Appearance232.Image"), Object)
        CType(ShuffleBack.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance232
        CType(ShuffleBack.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Shuffle Back"
        Appearance233.Image = CType(resources.GetObject("Appearance233.Image"), Object)
        CType(NewPupilActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance233
        Appearance234.Image = CType(resources.GetObject("Appearance234.Image"), Object)
        CType(NewPupilActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance234
        CType(NewPupilActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Pupil Activity"
        Appearance235.Image = CType(resources.GetObject("Appearance235.Image"), Object)
        CType(CreateExtraSession.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance235
        Appearance236.Image = CType(resources.GetObject("Appearance236.Image"), Object)
        CType(CreateExtraSession.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance236
        CType(CreateExtraSession.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Create Extra Session"
        Appearance237.Image = CType(resources.GetObject("Appearance237.Image"), Object)
        CType(RemoveTuition.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance237
        Appearance238.Image = CType(resources.GetObject("Appearance238.Image"), Object)
        CType(RemoveTuition.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance238
        CType(RemoveTuition.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Remove Tuition"
        Appearance239.Image = CType(resources.GetObject("Appearance239.Image"), Object)
        CType(NonWorkingTime.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance239
        Appearance240.Image = CType(resources.GetObject("Appearance240.Image"), Object)
        CType(NonWorkingTime.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance240
        CType(NonWorkingTime.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Non Working Time"
        Appearance241.Image = CType(resources.GetObject("Appearance241.Image"), Object)
        CType(ModuleActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance241
        Appearance242.Image = CType(resources.GetObject("Appearance242.Image"), Object)
        CType(ModuleActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance242
        CType(ModuleActivity.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Module Activity"
        Appearance243.Image = My.Resources.Resources.Rediarise32
        CType(MonthView.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance243
        CType(MonthView.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "MonthView"
        Appearance244.Image = My.Resources.Resources.ProvisionType32
        CType(DayView.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance244
        CType(DayView.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "DayView"
        Appearance245.Image = My.Resources.Resources.PrintActivityAnalysis32
        CType(WeekView.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance245
        CType(WeekView.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "WeekView"
        Appearance246.Image = My.Resources.Resources.Delete32
        CType(RemoveExtraSession.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance246
        Appearance247.Image = My.Resources.Resources.Delete16
        CType(RemoveExtraSession.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance247
        CType(RemoveExtraSession.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Remove Extra Session"
        Appearance248.Image = My.Resources.Resources.Provisional16
        CType(Provisional.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance248
        CType(Provisional.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Provisional"
        Appearance249.Image = My.Resources.Resources.Draft16
        CType(Draft.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance249
        CType(Draft.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Draft"
        Appearance250.Image = My.Resources.Resources.Integer16
        CType(Pending.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance250
        CType(Pending.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Pending"
        Appearance251.Image = My.Resources.Resources.Double16
        CType(ContractSent.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance251
        CType(ContractSent.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Contract Sent"
        Appearance252.Image = My.Resources.Resources.Confirmed16
        CType(Confirmed.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance252
        CType(Confirmed.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Confirmed"
        CType(PopupProvisionStatus.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "PopupProvisionStatus"
        PopupProvisionStatus.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {_Provisional, _Draft, _Pending, _ContractSent, _Confirmed})
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {NewSchoolActivity, AcademicYear, Diary, Activities, Provisions, NewCentreActivity, NewGroupActivity, NewAllowance, NewExperienceActivity, Pupils, RemoveActivityPlan, NewTuition, AddProvision, RemoveProvision, RemoveRequirement, AddScheduleVariation, AddTeacher, CreateMakeUpLesson, ViewPupilDetails, TransferPupil, ViewTuitionHistory, BillingLog, ShowHistory, ShowPupilTimes, ShowActivityPlanTuition, ShowBilling, WaitingList, RemoveFromList, AmendWaitingList, EnterFinishDate, RemoveSchedule, PopupMenuActivityPlanCentre, PopupMenuActivityPlanGroup, PopupMenuActivityPlanSchool, PopupMenuActivityPlanTeacher, PopupMenuProvision, PopupMenuProvisionGroup, PopupMenuWaitingList, PopupMenuPupil, PopupMenuDiaryList, PopupMenuCalendar, PopupMenuSchedule, RemoveMakeUpLesson, EmailDiaryDateRange, TextDiaryDateRange, WriteDiaryDateRange, LabelDiaryDateRange, ExtractDiaryDateRange, EmailDiaryEntry, TextDiaryEntry, WriteDiaryEntry, LabelDiaryEntry, ExtractDiaryEntry, DiaryPrint, AddProvisionMenu, PupilsText, PupilsEmail, PupilsExtract, ShuffleForward, ShuffleBack, NewPupilActivity, CreateExtraSession, RemoveTuition, NonWorkingTime, ModuleActivity, MonthView, DayView, WeekView, RemoveExtraSession, Provisional, Draft, Pending, ContractSent, Confirmed, PopupProvisionStatus})
        Me._TortenixSchedule_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixSchedule_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixSchedule_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixSchedule_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixSchedule_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1210, 160)
        Me._TortenixSchedule_Toolbars_Dock_Area_Right.Name = "_TortenixSchedule_Toolbars_Dock_Area_Right"
        Me._TortenixSchedule_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 456)
        Me._TortenixSchedule_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        Me._TortenixSchedule_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixSchedule_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixSchedule_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixSchedule_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixSchedule_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixSchedule_Toolbars_Dock_Area_Top.Name = "_TortenixSchedule_Toolbars_Dock_Area_Top"
        Me._TortenixSchedule_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1210, 160)
        Me._TortenixSchedule_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        Me._TortenixSchedule_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixSchedule_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixSchedule_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixSchedule_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixSchedule_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 616)
        Me._TortenixSchedule_Toolbars_Dock_Area_Bottom.Name = "_TortenixSchedule_Toolbars_Dock_Area_Bottom"
        Me._TortenixSchedule_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1210, 0)
        Me._TortenixSchedule_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager2.DesignerFlags = 1
        Me.bgwActivityPlans.WorkerSupportsCancellation = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TortenixSchedule_Fill_Panel)
        Me.Controls.Add(Me.pnlTuition)
        Me.Controls.Add(Me.pnlProperties)
        Me.Controls.Add(Me._TortenixSchedule_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixSchedule_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixSchedule_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixSchedule_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixSchedule"
        Me.Size = New System.Drawing.Size(1210, 616)
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraCalcManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAssessment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxVenueRoomAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCourse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCourseModule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxVenueRoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPayscale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpActivityPlanMaintain.ResumeLayout(False)
        Me.tpActivityPlanMaintain.PerformLayout()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.dgWaitingList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPupilWaitingList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        Me.SplitActivityPlan_Detail.Panel1.ResumeLayout(False)
        Me.SplitActivityPlan_Detail.Panel2.ResumeLayout(False)
        CType(Me.SplitActivityPlan_Detail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitActivityPlan_Detail.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.PanelActivityPlan.ResumeLayout(False)
        Me.PanelActivityPlan_Fill_Panel.ResumeLayout(False)
        Me.PanelActivityPlan_Fill_Panel.PerformLayout()
        CType(Me.cbxPaymentType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgActivityPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsActivityPlan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitProvision_Detail.Panel1.ResumeLayout(False)
        Me.SplitProvision_Detail.Panel2.ResumeLayout(False)
        CType(Me.SplitProvision_Detail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitProvision_Detail.ResumeLayout(False)
        Me.PanelProvision.ResumeLayout(False)
        Me.PanelProvision_Fill_Panel.ResumeLayout(False)
        CType(Me.dgProvision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsProvision, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitSchedule_Detail.Panel1.ResumeLayout(False)
        Me.SplitSchedule_Detail.Panel2.ResumeLayout(False)
        CType(Me.SplitSchedule_Detail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitSchedule_Detail.ResumeLayout(False)
        CType(Me.dgSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcDetail.ResumeLayout(False)
        Me.pnlScheduleDsc.ResumeLayout(False)
        Me.pnlScheduleDsc.PerformLayout()
        CType(Me.cbxAcademicYear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.TortenixSchedule_Fill_Panel.ResumeLayout(False)
        CType(Me.tcMainDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcMainDisplay.ResumeLayout(False)
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsDiaryVenue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsDiaryUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsDiaryTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

End Class
