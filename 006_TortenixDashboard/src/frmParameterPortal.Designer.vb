Partial Class frmParameterPortal
    Inherits Tortenix.Dashboard.frmSingleBase


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include business email", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick box to include business address", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include business telephone number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the venue description of the group", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the venue description of the centre", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the venue description of the school", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box to offer the option of a Direct Debit", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box to allow remission to be selected", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box to offer the option of a Direct Debit", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to offer adult tuition for centres and groups", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to offer adult tuition for centres and groups", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box to request pupil disability from Live", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to display SEN as a tickbox", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box to request pupil Ethnicity from Live", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box to request an Emergency Contact Number from Live", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the maximum of the pupil age range", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box to request the looked after child details from Live", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the minimum of the pupil age range", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box to request the free school meals details from Live", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box to request a Special Educational Needs Number from Live", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show parent two entry form", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to display town to filter schools", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to display town to filter schools", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to display town to filter schools", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant provision type from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to display town to filter schools", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show monetary values", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo57 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Request Pupil Consent Information. If this is left unticked, then it will be assumed that consent is granted by enrolling debtors.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo58 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show start next half term option", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo59 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show start ASAP option", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo60 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to show start next term option", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo61 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to make pupil reports require authorisation", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo72 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to make adult pupil reports appear on Report Master", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo73 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to make pupil reports require authorisation", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to allow teacher to add pupils to school billed lessons", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to allow teachers to show paid indicator on register", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to allow teachers to sync pupil contact details", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to allow teachers to sync pupil and medical dietary notes", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to allow teachers to change the duration of lessons", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to allow teacher to add pupils to school billed lessons", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo62 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("The header logo", Infragistics.Win.ToolTipImage.Default, "Photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo63 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("The footer logo", Infragistics.Win.ToolTipImage.Default, "Photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo64 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Add Photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParameterPortal))
        Dim UltraToolTipInfo65 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Delete photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo66 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("A photo of this pupil.", Infragistics.Win.ToolTipImage.Default, "Photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo67 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("A photo of this pupil.", Infragistics.Win.ToolTipImage.Default, "Photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo68 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Add Photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo69 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Delete photo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo70 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo71 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the title text", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the welcome text", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the payer registration text", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the registration introduction text", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the activity notes text", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the pupil additional instructions text", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the parent/guardian additional instructions text", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the privacy text", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the payment text", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the payment text", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the payment text", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Areas", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 1 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 4 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 1 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 2 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo48 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 3 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 3 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 2 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 4 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo189 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enables a field on a provision of tuition to record the number of pupils that will be attending the provision. This for use when the details of the pupils are not known or are not important.", Infragistics.Win.ToolTipImage.Default, "Use Allocated Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo182 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Allocated Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo187 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Instrument Locations", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo101 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Areas", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo173 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Areas", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo179 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Areas", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo183 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Areas", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo176 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Areas", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo105 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Allocated Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo188 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Areas", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo190 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Areas", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo174 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Areas", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo102 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Areas", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo186 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Areas", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo74 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Areas", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo75 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Allocated Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo76 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Allocated Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo81 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Allocated Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo91 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Allocated Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo77 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Consent Date 1 Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo82 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Allocated Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo90 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Allocated Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo78 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Allocated Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo96 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Allocated Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo93 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Instrument Locations", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo89 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Allow Maximum Provision Session Setting", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo88 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Areas", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo87 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Allocated Hours Text", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo94 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Sectors", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo106 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Allocated Hours Text", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo108 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Faculties", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo109 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Allocated Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo110 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Use Charge Categories", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo79 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick the box if you want to connect to an External Pupil Database.  Un-tick the box to disconnect.", Infragistics.Win.ToolTipImage.Default, "External Pupil Database", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab12 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab13 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab15 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab17 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab18 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraGroupBox7 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkShowOutstandingInvoices = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraGroupBox6 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkIncludeBusinessEmailOnEmail = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkIncludeBusinessAddressOnEmail = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkIncludeBusinessTelNoOnEmail = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraGroupBox5 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtGroupDsc = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.txtCentreDsc = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSchoolDsc = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkDDMandatory = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkAllowRemission = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkOfferDD = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkRequestPupilSchool = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkOfferAdultTuition = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel20 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPupilDsc = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.chkRequestDisability = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkDisplaySENTickbox = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkRequestEthnicity = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkRequestEmergencyContactNo = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.nudMaxAge = New System.Windows.Forms.NumericUpDown()
        Me.chkRequestLAC = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.nudMinAge = New System.Windows.Forms.NumericUpDown()
        Me.chkRequestFSM = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRequestSEN = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkShowParent2Details = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkConvertToProperCase = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRequestAssessmentInformation = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkPrivacyCheckedByDefault = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxProvisionType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkDisplayTown = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkShowMonetaryValues = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkRequestConsentInfo = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkShowStartNextHalfTerm = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkShowStartASAP = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkShowStartNextTerm = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraTabPageControl14 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.gbxReportMaster = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkShowAssessmentOnManagersReports = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkIncludeAdultPupils = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkPupilReportsRequireAuthorisation = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.gbxLiveTeacher = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkCanAddPupilsFromWaitingList = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkShowPaidIndicator = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSyncPupilContactDetail = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSyncMedAndDiet = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkCanChangeSessionDuration = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCanAddPupils = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.pbxHeaderLogo = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.pbxFooterLogo = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.btnHeaderLogo = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeleteHeaderLogo = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnFooterLogo = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeleteFooterLogo = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtDDFormURL = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.lblDDFormURL = New Infragistics.Win.Misc.UltraLabel()
        Me.txtTnCURL = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.lblTnCURL = New Infragistics.Win.Misc.UltraLabel()
        Me.txtHelpURL = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.lblHelpURL = New Infragistics.Win.Misc.UltraLabel()
        Me.txtReturnURL = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.lblReturnURL = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtTitle = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.lblTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl16 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtWelcomeText = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.UltraLabel21 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtPayerRegistrationText = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.lblApplicationIntro = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtRegistrationIntro = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.lblRegistrationIntro = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtActivityNotesText = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.lblActivityNotes = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl15 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtPupilText = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl13 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtParentText = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtPrivacy = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.lblPrivacy = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtPayment = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.lblPayment = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl18 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtCheckout = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.lblCheckout = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl17 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtVenue = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.lblVenue = New Infragistics.Win.Misc.UltraLabel()
        Me.tcMain = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.gbxPupilLessons = New System.Windows.Forms.GroupBox()
        Me.chkGroupDurationPerPupil = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.gbxPupilConcentDates = New System.Windows.Forms.GroupBox()
        Me.txtConsentDate1Dsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtConsentDate4Dsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtConsentDate3Dsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtConsentDate2Dsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkUseProvisionPupilCount = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseComplexProvisions = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseInstruments = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseSubsidies = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseRemissions = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseSubjects = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseActivityGroups = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseSponsors = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseSubscriptions = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseActivityClassifications = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseCoachRoutes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseTeacherContracts = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUsePayscales = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseGenres = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseEthnicGroups = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseApplications = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseWaitingList = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkShuffleForwardSkippedBiweekly = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseScheduleStatus = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboAcademicYearStart = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.chkAllowDuplicatePupilTuition = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkScheduleUseTravelMileage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkScheduleUseTravel = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkScheduleUseBreaks = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseResourceLocation = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseProvisionMaxSessions = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseArea = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtAllocHoursText = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkUseSector = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblUseAllocHours = New Infragistics.Win.Misc.UltraLabel()
        Me.chkUseFaculty = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseAllocHours = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkUseFunding = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tcExternalDatabse = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.gbxExternalPupilDatabase = New System.Windows.Forms.GroupBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.chkPupilDOBRequired = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.tcEP = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabSharedControlsPage4 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.UltraGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox7.SuspendLayout()
        CType(Me.chkShowOutstandingInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox6.SuspendLayout()
        CType(Me.chkIncludeBusinessEmailOnEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeBusinessAddressOnEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeBusinessTelNoOnEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox5.SuspendLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        CType(Me.chkDDMandatory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOfferDD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.chkRequestPupilSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOfferAdultTuition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRequestDisability, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisplaySENTickbox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRequestEthnicity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRequestEmergencyContactNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMaxAge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRequestLAC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMinAge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRequestFSM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRequestSEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowParent2Details, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.chkConvertToProperCase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRequestAssessmentInformation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrivacyCheckedByDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisplayTown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowMonetaryValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRequestConsentInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.chkShowStartNextHalfTerm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowStartASAP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowStartNextTerm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl14.SuspendLayout()
        CType(Me.gbxReportMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxReportMaster.SuspendLayout()
        CType(Me.chkShowAssessmentOnManagersReports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeAdultPupils, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPupilReportsRequireAuthorisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxLiveTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxLiveTeacher.SuspendLayout()
        CType(Me.chkCanAddPupilsFromWaitingList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowPaidIndicator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSyncPupilContactDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSyncMedAndDiet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCanChangeSessionDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCanAddPupils, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl6.SuspendLayout()
        Me.UltraTabPageControl7.SuspendLayout()
        Me.UltraTabPageControl16.SuspendLayout()
        Me.UltraTabPageControl9.SuspendLayout()
        Me.UltraTabPageControl8.SuspendLayout()
        Me.UltraTabPageControl12.SuspendLayout()
        Me.UltraTabPageControl15.SuspendLayout()
        Me.UltraTabPageControl13.SuspendLayout()
        Me.UltraTabPageControl10.SuspendLayout()
        Me.UltraTabPageControl11.SuspendLayout()
        Me.UltraTabPageControl18.SuspendLayout()
        Me.UltraTabPageControl17.SuspendLayout()
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcMain.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.gbxPupilLessons.SuspendLayout()
        CType(Me.chkGroupDurationPerPupil, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPupilConcentDates.SuspendLayout()
        CType(Me.txtConsentDate1Dsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConsentDate4Dsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConsentDate3Dsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConsentDate2Dsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.chkUseProvisionPupilCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseComplexProvisions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseInstruments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseSubsidies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseRemissions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseSubjects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseActivityGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseSponsors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseSubscriptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseActivityClassifications, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseCoachRoutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseTeacherContracts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUsePayscales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseGenres, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseEthnicGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseApplications, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseWaitingList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShuffleForwardSkippedBiweekly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseScheduleStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAcademicYearStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowDuplicatePupilTuition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScheduleUseTravelMileage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScheduleUseTravel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScheduleUseBreaks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseResourceLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseProvisionMaxSessions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAllocHoursText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseSector, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseFaculty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseAllocHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseFunding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcExternalDatabse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcExternalDatabse.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.chkPupilDOBRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcEP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraTabControl1)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(976, 521)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox7)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox6)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox5)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox4)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox3)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox2)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(972, 495)
        '
        'UltraGroupBox7
        '
        Me.UltraGroupBox7.Controls.Add(Me.chkShowOutstandingInvoices)
        Me.UltraGroupBox7.Location = New System.Drawing.Point(336, 7)
        Me.UltraGroupBox7.Name = "UltraGroupBox7"
        Me.UltraGroupBox7.Size = New System.Drawing.Size(297, 47)
        Me.UltraGroupBox7.TabIndex = 66
        Me.UltraGroupBox7.Text = "Invoices"
        '
        'chkShowOutstandingInvoices
        '
        Me.chkShowOutstandingInvoices.Location = New System.Drawing.Point(15, 19)
        Me.chkShowOutstandingInvoices.Name = "chkShowOutstandingInvoices"
        Me.chkShowOutstandingInvoices.Size = New System.Drawing.Size(226, 20)
        Me.chkShowOutstandingInvoices.TabIndex = 45
        Me.chkShowOutstandingInvoices.Text = "Show Outstanding Invoices"
        '
        'UltraGroupBox6
        '
        Me.UltraGroupBox6.Controls.Add(Me.chkIncludeBusinessEmailOnEmail)
        Me.UltraGroupBox6.Controls.Add(Me.chkIncludeBusinessAddressOnEmail)
        Me.UltraGroupBox6.Controls.Add(Me.chkIncludeBusinessTelNoOnEmail)
        Me.UltraGroupBox6.Location = New System.Drawing.Point(639, 7)
        Me.UltraGroupBox6.Name = "UltraGroupBox6"
        Me.UltraGroupBox6.Size = New System.Drawing.Size(297, 100)
        Me.UltraGroupBox6.TabIndex = 64
        Me.UltraGroupBox6.Text = "Emails"
        '
        'chkIncludeBusinessEmailOnEmail
        '
        Me.chkIncludeBusinessEmailOnEmail.Location = New System.Drawing.Point(15, 71)
        Me.chkIncludeBusinessEmailOnEmail.Name = "chkIncludeBusinessEmailOnEmail"
        Me.chkIncludeBusinessEmailOnEmail.Size = New System.Drawing.Size(226, 20)
        Me.chkIncludeBusinessEmailOnEmail.TabIndex = 46
        Me.chkIncludeBusinessEmailOnEmail.Text = "Include Business Email"
        UltraToolTipInfo1.ToolTipText = "Tick to include business email"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeBusinessEmailOnEmail, UltraToolTipInfo1)
        '
        'chkIncludeBusinessAddressOnEmail
        '
        Me.chkIncludeBusinessAddressOnEmail.Location = New System.Drawing.Point(15, 19)
        Me.chkIncludeBusinessAddressOnEmail.Name = "chkIncludeBusinessAddressOnEmail"
        Me.chkIncludeBusinessAddressOnEmail.Size = New System.Drawing.Size(226, 20)
        Me.chkIncludeBusinessAddressOnEmail.TabIndex = 45
        Me.chkIncludeBusinessAddressOnEmail.Text = "Include Business Address"
        UltraToolTipInfo2.ToolTipText = "Tick box to include business address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeBusinessAddressOnEmail, UltraToolTipInfo2)
        '
        'chkIncludeBusinessTelNoOnEmail
        '
        Me.chkIncludeBusinessTelNoOnEmail.Location = New System.Drawing.Point(15, 45)
        Me.chkIncludeBusinessTelNoOnEmail.Name = "chkIncludeBusinessTelNoOnEmail"
        Me.chkIncludeBusinessTelNoOnEmail.Size = New System.Drawing.Size(226, 20)
        Me.chkIncludeBusinessTelNoOnEmail.TabIndex = 41
        Me.chkIncludeBusinessTelNoOnEmail.Text = "Include Business Tel No"
        UltraToolTipInfo3.ToolTipText = "Tick to include business telephone number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeBusinessTelNoOnEmail, UltraToolTipInfo3)
        '
        'UltraGroupBox5
        '
        Me.UltraGroupBox5.Controls.Add(Me.txtGroupDsc)
        Me.UltraGroupBox5.Controls.Add(Me.txtCentreDsc)
        Me.UltraGroupBox5.Controls.Add(Me.UltraLabel17)
        Me.UltraGroupBox5.Controls.Add(Me.UltraLabel16)
        Me.UltraGroupBox5.Controls.Add(Me.UltraLabel15)
        Me.UltraGroupBox5.Controls.Add(Me.txtSchoolDsc)
        Me.UltraGroupBox5.Location = New System.Drawing.Point(13, 325)
        Me.UltraGroupBox5.Name = "UltraGroupBox5"
        Me.UltraGroupBox5.Size = New System.Drawing.Size(297, 116)
        Me.UltraGroupBox5.TabIndex = 63
        Me.UltraGroupBox5.Text = "Venue Descriptions"
        '
        'txtGroupDsc
        '
        Me.txtGroupDsc.Location = New System.Drawing.Point(74, 79)
        Me.txtGroupDsc.Name = "txtGroupDsc"
        Me.txtGroupDsc.ScrollBarDisplayStyle = Infragistics.Win.UltraWinScrollBar.ScrollBarDisplayStyle.Never
        Me.txtGroupDsc.Size = New System.Drawing.Size(204, 23)
        Me.txtGroupDsc.TabIndex = 48
        UltraToolTipInfo4.ToolTipText = "Enter the venue description of the group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtGroupDsc, UltraToolTipInfo4)
        Me.txtGroupDsc.Value = ""
        '
        'txtCentreDsc
        '
        Me.txtCentreDsc.Location = New System.Drawing.Point(74, 50)
        Me.txtCentreDsc.Name = "txtCentreDsc"
        Me.txtCentreDsc.ScrollBarDisplayStyle = Infragistics.Win.UltraWinScrollBar.ScrollBarDisplayStyle.Never
        Me.txtCentreDsc.Size = New System.Drawing.Size(204, 23)
        Me.txtCentreDsc.TabIndex = 47
        UltraToolTipInfo5.ToolTipText = "Enter the venue description of the centre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtCentreDsc, UltraToolTipInfo5)
        Me.txtCentreDsc.Value = ""
        '
        'UltraLabel17
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.UltraLabel17.Appearance = Appearance10
        Me.UltraLabel17.Location = New System.Drawing.Point(11, 82)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(57, 23)
        Me.UltraLabel17.TabIndex = 46
        Me.UltraLabel17.Text = "Group:"
        '
        'UltraLabel16
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.UltraLabel16.Appearance = Appearance5
        Me.UltraLabel16.Location = New System.Drawing.Point(11, 53)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(57, 23)
        Me.UltraLabel16.TabIndex = 45
        Me.UltraLabel16.Text = "Centre:"
        '
        'UltraLabel15
        '
        Appearance11.TextHAlignAsString = "Right"
        Me.UltraLabel15.Appearance = Appearance11
        Me.UltraLabel15.Location = New System.Drawing.Point(11, 24)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(57, 23)
        Me.UltraLabel15.TabIndex = 44
        Me.UltraLabel15.Text = "School:"
        '
        'txtSchoolDsc
        '
        Me.txtSchoolDsc.Location = New System.Drawing.Point(74, 21)
        Me.txtSchoolDsc.Name = "txtSchoolDsc"
        Me.txtSchoolDsc.ScrollBarDisplayStyle = Infragistics.Win.UltraWinScrollBar.ScrollBarDisplayStyle.Never
        Me.txtSchoolDsc.Size = New System.Drawing.Size(204, 23)
        Me.txtSchoolDsc.TabIndex = 2
        UltraToolTipInfo6.ToolTipText = "Enter the venue description of the school"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSchoolDsc, UltraToolTipInfo6)
        Me.txtSchoolDsc.Value = ""
        '
        'UltraGroupBox4
        '
        Me.UltraGroupBox4.Controls.Add(Me.chkDDMandatory)
        Me.UltraGroupBox4.Controls.Add(Me.chkAllowRemission)
        Me.UltraGroupBox4.Controls.Add(Me.chkOfferDD)
        Me.UltraGroupBox4.Location = New System.Drawing.Point(639, 122)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(297, 99)
        Me.UltraGroupBox4.TabIndex = 62
        Me.UltraGroupBox4.Text = "Finance"
        '
        'chkDDMandatory
        '
        Me.chkDDMandatory.Location = New System.Drawing.Point(15, 71)
        Me.chkDDMandatory.Name = "chkDDMandatory"
        Me.chkDDMandatory.Size = New System.Drawing.Size(226, 20)
        Me.chkDDMandatory.TabIndex = 46
        Me.chkDDMandatory.Text = "Make Direct Debit Fields Mandatory"
        UltraToolTipInfo10.ToolTipText = "Tick this box to offer the option of a Direct Debit"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDDMandatory, UltraToolTipInfo10)
        '
        'chkAllowRemission
        '
        Me.chkAllowRemission.Location = New System.Drawing.Point(15, 19)
        Me.chkAllowRemission.Name = "chkAllowRemission"
        Me.chkAllowRemission.Size = New System.Drawing.Size(226, 20)
        Me.chkAllowRemission.TabIndex = 45
        Me.chkAllowRemission.Text = "Allow Remission to be Selected"
        UltraToolTipInfo13.ToolTipText = "Tick this box to allow remission to be selected"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAllowRemission, UltraToolTipInfo13)
        '
        'chkOfferDD
        '
        Me.chkOfferDD.Location = New System.Drawing.Point(15, 45)
        Me.chkOfferDD.Name = "chkOfferDD"
        Me.chkOfferDD.Size = New System.Drawing.Size(226, 20)
        Me.chkOfferDD.TabIndex = 41
        Me.chkOfferDD.Text = "Offer Direct Debit"
        UltraToolTipInfo14.ToolTipText = "Tick this box to offer the option of a Direct Debit"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkOfferDD, UltraToolTipInfo14)
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.Controls.Add(Me.chkRequestPupilSchool)
        Me.UltraGroupBox3.Controls.Add(Me.chkOfferAdultTuition)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel20)
        Me.UltraGroupBox3.Controls.Add(Me.txtPupilDsc)
        Me.UltraGroupBox3.Controls.Add(Me.chkRequestDisability)
        Me.UltraGroupBox3.Controls.Add(Me.chkDisplaySENTickbox)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel14)
        Me.UltraGroupBox3.Controls.Add(Me.chkRequestEthnicity)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel13)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel10)
        Me.UltraGroupBox3.Controls.Add(Me.chkRequestEmergencyContactNo)
        Me.UltraGroupBox3.Controls.Add(Me.nudMaxAge)
        Me.UltraGroupBox3.Controls.Add(Me.chkRequestLAC)
        Me.UltraGroupBox3.Controls.Add(Me.nudMinAge)
        Me.UltraGroupBox3.Controls.Add(Me.chkRequestFSM)
        Me.UltraGroupBox3.Controls.Add(Me.chkRequestSEN)
        Me.UltraGroupBox3.Controls.Add(Me.chkShowParent2Details)
        Me.UltraGroupBox3.Location = New System.Drawing.Point(336, 59)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(297, 350)
        Me.UltraGroupBox3.TabIndex = 61
        Me.UltraGroupBox3.Text = "Pupil Details"
        '
        'chkRequestPupilSchool
        '
        Me.chkRequestPupilSchool.Location = New System.Drawing.Point(11, 47)
        Me.chkRequestPupilSchool.Name = "chkRequestPupilSchool"
        Me.chkRequestPupilSchool.Size = New System.Drawing.Size(249, 20)
        Me.chkRequestPupilSchool.TabIndex = 68
        Me.chkRequestPupilSchool.Text = "Request Pupils School"
        UltraToolTipInfo15.ToolTipText = "Tick to offer adult tuition for centres and groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRequestPupilSchool, UltraToolTipInfo15)
        '
        'chkOfferAdultTuition
        '
        Me.chkOfferAdultTuition.Location = New System.Drawing.Point(11, 21)
        Me.chkOfferAdultTuition.Name = "chkOfferAdultTuition"
        Me.chkOfferAdultTuition.Size = New System.Drawing.Size(249, 20)
        Me.chkOfferAdultTuition.TabIndex = 67
        Me.chkOfferAdultTuition.Text = "Offer Adult Tuition for Centres and Groups"
        UltraToolTipInfo16.ToolTipText = "Tick to offer adult tuition for centres and groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkOfferAdultTuition, UltraToolTipInfo16)
        '
        'UltraLabel20
        '
        Appearance42.TextHAlignAsString = "Right"
        Me.UltraLabel20.Appearance = Appearance42
        Me.UltraLabel20.Location = New System.Drawing.Point(18, 315)
        Me.UltraLabel20.Name = "UltraLabel20"
        Me.UltraLabel20.Size = New System.Drawing.Size(92, 23)
        Me.UltraLabel20.TabIndex = 66
        Me.UltraLabel20.Text = "Pupil Description:"
        '
        'txtPupilDsc
        '
        Me.txtPupilDsc.Location = New System.Drawing.Point(116, 312)
        Me.txtPupilDsc.Name = "txtPupilDsc"
        Me.txtPupilDsc.ScrollBarDisplayStyle = Infragistics.Win.UltraWinScrollBar.ScrollBarDisplayStyle.Never
        Me.txtPupilDsc.Size = New System.Drawing.Size(169, 23)
        Me.txtPupilDsc.TabIndex = 65
        UltraToolTipInfo17.ToolTipTextFormatted = "Enter the specified term to describe pupils.<br/>This term will replace the word p" & _
            "upil on Live Parent.<br/>Leave blank to leave it as pupil.<br/>"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilDsc, UltraToolTipInfo17)
        Me.txtPupilDsc.Value = ""
        '
        'chkRequestDisability
        '
        Me.chkRequestDisability.Location = New System.Drawing.Point(11, 177)
        Me.chkRequestDisability.Name = "chkRequestDisability"
        Me.chkRequestDisability.Size = New System.Drawing.Size(226, 20)
        Me.chkRequestDisability.TabIndex = 64
        Me.chkRequestDisability.Text = "Request Disability"
        UltraToolTipInfo18.ToolTipText = "Tick this box to request pupil disability from Live"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRequestDisability, UltraToolTipInfo18)
        '
        'chkDisplaySENTickbox
        '
        Me.chkDisplaySENTickbox.Location = New System.Drawing.Point(11, 229)
        Me.chkDisplaySENTickbox.Name = "chkDisplaySENTickbox"
        Me.chkDisplaySENTickbox.Size = New System.Drawing.Size(255, 20)
        Me.chkDisplaySENTickbox.TabIndex = 63
        Me.chkDisplaySENTickbox.Text = "Display SEN as tickbox"
        UltraToolTipInfo19.ToolTipText = "Tick to display SEN as a tickbox"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDisplaySENTickbox, UltraToolTipInfo19)
        '
        'UltraLabel14
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.UltraLabel14.Appearance = Appearance12
        Me.UltraLabel14.Location = New System.Drawing.Point(6, 283)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(65, 23)
        Me.UltraLabel14.TabIndex = 62
        Me.UltraLabel14.Text = "Age Range:"
        '
        'chkRequestEthnicity
        '
        Me.chkRequestEthnicity.Location = New System.Drawing.Point(11, 73)
        Me.chkRequestEthnicity.Name = "chkRequestEthnicity"
        Me.chkRequestEthnicity.Size = New System.Drawing.Size(226, 20)
        Me.chkRequestEthnicity.TabIndex = 39
        Me.chkRequestEthnicity.Text = "Request Ethnicity"
        UltraToolTipInfo20.ToolTipText = "Tick this box to request pupil Ethnicity from Live"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRequestEthnicity, UltraToolTipInfo20)
        '
        'UltraLabel13
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.UltraLabel13.Appearance = Appearance13
        Me.UltraLabel13.Location = New System.Drawing.Point(172, 283)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(29, 23)
        Me.UltraLabel13.TabIndex = 59
        Me.UltraLabel13.Text = "Max:"
        '
        'UltraLabel10
        '
        Appearance33.TextHAlignAsString = "Right"
        Me.UltraLabel10.Appearance = Appearance33
        Me.UltraLabel10.Location = New System.Drawing.Point(81, 283)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(29, 23)
        Me.UltraLabel10.TabIndex = 58
        Me.UltraLabel10.Text = "Min:"
        '
        'chkRequestEmergencyContactNo
        '
        Me.chkRequestEmergencyContactNo.Location = New System.Drawing.Point(11, 99)
        Me.chkRequestEmergencyContactNo.Name = "chkRequestEmergencyContactNo"
        Me.chkRequestEmergencyContactNo.Size = New System.Drawing.Size(226, 20)
        Me.chkRequestEmergencyContactNo.TabIndex = 40
        Me.chkRequestEmergencyContactNo.Text = "Request Emergency Contact Number"
        UltraToolTipInfo21.ToolTipText = "Tick this box to request an Emergency Contact Number from Live"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRequestEmergencyContactNo, UltraToolTipInfo21)
        '
        'nudMaxAge
        '
        Me.nudMaxAge.Location = New System.Drawing.Point(208, 281)
        Me.nudMaxAge.Name = "nudMaxAge"
        Me.nudMaxAge.Size = New System.Drawing.Size(52, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.nudMaxAge, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nudMaxAge.TabIndex = 57
        UltraToolTipInfo22.ToolTipText = "Select the maximum of the pupil age range"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nudMaxAge, UltraToolTipInfo22)
        '
        'chkRequestLAC
        '
        Me.chkRequestLAC.Location = New System.Drawing.Point(11, 151)
        Me.chkRequestLAC.Name = "chkRequestLAC"
        Me.chkRequestLAC.Size = New System.Drawing.Size(226, 20)
        Me.chkRequestLAC.TabIndex = 52
        Me.chkRequestLAC.Text = "Request Looked After Child"
        UltraToolTipInfo23.ToolTipText = "Tick this box to request the looked after child details from Live"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRequestLAC, UltraToolTipInfo23)
        '
        'nudMinAge
        '
        Me.nudMinAge.Location = New System.Drawing.Point(116, 281)
        Me.nudMinAge.Name = "nudMinAge"
        Me.nudMinAge.Size = New System.Drawing.Size(52, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.nudMinAge, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nudMinAge.TabIndex = 56
        UltraToolTipInfo24.ToolTipText = "Select the minimum of the pupil age range"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nudMinAge, UltraToolTipInfo24)
        '
        'chkRequestFSM
        '
        Me.chkRequestFSM.Location = New System.Drawing.Point(11, 125)
        Me.chkRequestFSM.Name = "chkRequestFSM"
        Me.chkRequestFSM.Size = New System.Drawing.Size(226, 20)
        Me.chkRequestFSM.TabIndex = 51
        Me.chkRequestFSM.Text = "Request Free School Meals"
        UltraToolTipInfo25.ToolTipText = "Tick this box to request the free school meals details from Live"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRequestFSM, UltraToolTipInfo25)
        '
        'chkRequestSEN
        '
        Me.chkRequestSEN.Location = New System.Drawing.Point(11, 203)
        Me.chkRequestSEN.Name = "chkRequestSEN"
        Me.chkRequestSEN.Size = New System.Drawing.Size(255, 20)
        Me.chkRequestSEN.TabIndex = 54
        Me.chkRequestSEN.Text = "Request Special Educational Needs Number"
        UltraToolTipInfo26.ToolTipText = "Tick this box to request a Special Educational Needs Number from Live"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRequestSEN, UltraToolTipInfo26)
        '
        'chkShowParent2Details
        '
        Me.chkShowParent2Details.Location = New System.Drawing.Point(11, 255)
        Me.chkShowParent2Details.Name = "chkShowParent2Details"
        Me.chkShowParent2Details.Size = New System.Drawing.Size(226, 20)
        Me.chkShowParent2Details.TabIndex = 55
        Me.chkShowParent2Details.Text = "Show Parent 2 Entry Form"
        UltraToolTipInfo27.ToolTipText = "Tick to show parent two entry form"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkShowParent2Details, UltraToolTipInfo27)
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.chkConvertToProperCase)
        Me.UltraGroupBox2.Controls.Add(Me.chkRequestAssessmentInformation)
        Me.UltraGroupBox2.Controls.Add(Me.chkPrivacyCheckedByDefault)
        Me.UltraGroupBox2.Controls.Add(Me.cbxProvisionType)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel8)
        Me.UltraGroupBox2.Controls.Add(Me.chkDisplayTown)
        Me.UltraGroupBox2.Controls.Add(Me.chkShowMonetaryValues)
        Me.UltraGroupBox2.Controls.Add(Me.chkRequestConsentInfo)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(13, 7)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(297, 207)
        Me.UltraGroupBox2.TabIndex = 60
        Me.UltraGroupBox2.Text = "General"
        '
        'chkConvertToProperCase
        '
        Me.chkConvertToProperCase.Location = New System.Drawing.Point(11, 183)
        Me.chkConvertToProperCase.Name = "chkConvertToProperCase"
        Me.chkConvertToProperCase.Size = New System.Drawing.Size(226, 20)
        Me.chkConvertToProperCase.TabIndex = 56
        Me.chkConvertToProperCase.Text = "Convert Names To Proper Case"
        UltraToolTipInfo46.ToolTipText = "Tick to display town to filter schools"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkConvertToProperCase, UltraToolTipInfo46)
        '
        'chkRequestAssessmentInformation
        '
        Me.chkRequestAssessmentInformation.Location = New System.Drawing.Point(11, 158)
        Me.chkRequestAssessmentInformation.Name = "chkRequestAssessmentInformation"
        Me.chkRequestAssessmentInformation.Size = New System.Drawing.Size(226, 20)
        Me.chkRequestAssessmentInformation.TabIndex = 55
        Me.chkRequestAssessmentInformation.Text = "Request Assessment Information"
        UltraToolTipInfo50.ToolTipText = "Tick to display town to filter schools"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRequestAssessmentInformation, UltraToolTipInfo50)
        '
        'chkPrivacyCheckedByDefault
        '
        Me.chkPrivacyCheckedByDefault.Location = New System.Drawing.Point(11, 132)
        Me.chkPrivacyCheckedByDefault.Name = "chkPrivacyCheckedByDefault"
        Me.chkPrivacyCheckedByDefault.Size = New System.Drawing.Size(226, 20)
        Me.chkPrivacyCheckedByDefault.TabIndex = 54
        Me.chkPrivacyCheckedByDefault.Text = "Privacy Checked By Default"
        UltraToolTipInfo51.ToolTipText = "Tick to display town to filter schools"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkPrivacyCheckedByDefault, UltraToolTipInfo51)
        '
        'cbxProvisionType
        '
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxProvisionType.DisplayLayout.Appearance = Appearance16
        Me.cbxProvisionType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxProvisionType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance17.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxProvisionType.DisplayLayout.GroupByBox.Appearance = Appearance17
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxProvisionType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance18
        Me.cbxProvisionType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance19.BackColor2 = System.Drawing.SystemColors.Control
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance19.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxProvisionType.DisplayLayout.GroupByBox.PromptAppearance = Appearance19
        Me.cbxProvisionType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxProvisionType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxProvisionType.DisplayLayout.Override.ActiveCellAppearance = Appearance20
        Appearance21.BackColor = System.Drawing.SystemColors.Highlight
        Appearance21.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxProvisionType.DisplayLayout.Override.ActiveRowAppearance = Appearance21
        Me.cbxProvisionType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxProvisionType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Me.cbxProvisionType.DisplayLayout.Override.CardAreaAppearance = Appearance22
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Appearance23.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxProvisionType.DisplayLayout.Override.CellAppearance = Appearance23
        Me.cbxProvisionType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxProvisionType.DisplayLayout.Override.CellPadding = 0
        Appearance24.BackColor = System.Drawing.SystemColors.Control
        Appearance24.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance24.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance24.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxProvisionType.DisplayLayout.Override.GroupByRowAppearance = Appearance24
        Appearance25.TextHAlignAsString = "Left"
        Me.cbxProvisionType.DisplayLayout.Override.HeaderAppearance = Appearance25
        Me.cbxProvisionType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxProvisionType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.Color.Silver
        Me.cbxProvisionType.DisplayLayout.Override.RowAppearance = Appearance26
        Me.cbxProvisionType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance50.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxProvisionType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance50
        Me.cbxProvisionType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxProvisionType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxProvisionType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxProvisionType.Location = New System.Drawing.Point(104, 25)
        Me.cbxProvisionType.Name = "cbxProvisionType"
        Me.cbxProvisionType.Size = New System.Drawing.Size(174, 22)
        Me.cbxProvisionType.TabIndex = 44
        UltraToolTipInfo54.ToolTipText = "Select the relevant provision type from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxProvisionType, UltraToolTipInfo54)
        '
        'UltraLabel8
        '
        Appearance51.TextHAlignAsString = "Right"
        Me.UltraLabel8.Appearance = Appearance51
        Me.UltraLabel8.Location = New System.Drawing.Point(11, 28)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(82, 23)
        Me.UltraLabel8.TabIndex = 43
        Me.UltraLabel8.Text = "Provision Type:"
        '
        'chkDisplayTown
        '
        Me.chkDisplayTown.Location = New System.Drawing.Point(11, 106)
        Me.chkDisplayTown.Name = "chkDisplayTown"
        Me.chkDisplayTown.Size = New System.Drawing.Size(226, 20)
        Me.chkDisplayTown.TabIndex = 50
        Me.chkDisplayTown.Text = "Display Town To Filter Schools"
        UltraToolTipInfo55.ToolTipText = "Tick to display town to filter schools"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDisplayTown, UltraToolTipInfo55)
        '
        'chkShowMonetaryValues
        '
        Me.chkShowMonetaryValues.Location = New System.Drawing.Point(11, 54)
        Me.chkShowMonetaryValues.Name = "chkShowMonetaryValues"
        Me.chkShowMonetaryValues.Size = New System.Drawing.Size(226, 20)
        Me.chkShowMonetaryValues.TabIndex = 53
        Me.chkShowMonetaryValues.Text = "Show Monetary Values"
        UltraToolTipInfo56.ToolTipText = "Tick to show monetary values"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkShowMonetaryValues, UltraToolTipInfo56)
        '
        'chkRequestConsentInfo
        '
        Me.chkRequestConsentInfo.Location = New System.Drawing.Point(11, 80)
        Me.chkRequestConsentInfo.Name = "chkRequestConsentInfo"
        Me.chkRequestConsentInfo.Size = New System.Drawing.Size(226, 20)
        Me.chkRequestConsentInfo.TabIndex = 49
        Me.chkRequestConsentInfo.Text = "Request Pupil Consent Information"
        UltraToolTipInfo57.ToolTipText = "Request Pupil Consent Information. If this is left unticked, then it will be ass" & _
            "umed that consent is granted by enrolling debtors."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkRequestConsentInfo, UltraToolTipInfo57)
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.chkShowStartNextHalfTerm)
        Me.UltraGroupBox1.Controls.Add(Me.chkShowStartASAP)
        Me.UltraGroupBox1.Controls.Add(Me.chkShowStartNextTerm)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(13, 220)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(297, 102)
        Me.UltraGroupBox1.TabIndex = 48
        Me.UltraGroupBox1.Text = "Start Date Options"
        '
        'chkShowStartNextHalfTerm
        '
        Me.chkShowStartNextHalfTerm.Location = New System.Drawing.Point(17, 74)
        Me.chkShowStartNextHalfTerm.Name = "chkShowStartNextHalfTerm"
        Me.chkShowStartNextHalfTerm.Size = New System.Drawing.Size(226, 20)
        Me.chkShowStartNextHalfTerm.TabIndex = 28
        Me.chkShowStartNextHalfTerm.Text = "Show Start Next Half Term"
        UltraToolTipInfo58.ToolTipText = "Tick to show start next half term option"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkShowStartNextHalfTerm, UltraToolTipInfo58)
        '
        'chkShowStartASAP
        '
        Me.chkShowStartASAP.Location = New System.Drawing.Point(17, 22)
        Me.chkShowStartASAP.Name = "chkShowStartASAP"
        Me.chkShowStartASAP.Size = New System.Drawing.Size(226, 20)
        Me.chkShowStartASAP.TabIndex = 26
        Me.chkShowStartASAP.Text = "Show Start ASAP"
        UltraToolTipInfo59.ToolTipText = "Tick to show start ASAP option"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkShowStartASAP, UltraToolTipInfo59)
        '
        'chkShowStartNextTerm
        '
        Me.chkShowStartNextTerm.Location = New System.Drawing.Point(17, 48)
        Me.chkShowStartNextTerm.Name = "chkShowStartNextTerm"
        Me.chkShowStartNextTerm.Size = New System.Drawing.Size(226, 20)
        Me.chkShowStartNextTerm.TabIndex = 27
        Me.chkShowStartNextTerm.Text = "Show Start Next Term"
        UltraToolTipInfo60.ToolTipText = "Tick to show start next term option"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkShowStartNextTerm, UltraToolTipInfo60)
        '
        'UltraTabPageControl14
        '
        Me.UltraTabPageControl14.Controls.Add(Me.gbxReportMaster)
        Me.UltraTabPageControl14.Controls.Add(Me.gbxLiveTeacher)
        Me.UltraTabPageControl14.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl14.Name = "UltraTabPageControl14"
        Me.UltraTabPageControl14.Size = New System.Drawing.Size(984, 544)
        '
        'gbxReportMaster
        '
        Me.gbxReportMaster.Controls.Add(Me.chkShowAssessmentOnManagersReports)
        Me.gbxReportMaster.Controls.Add(Me.chkIncludeAdultPupils)
        Me.gbxReportMaster.Controls.Add(Me.chkPupilReportsRequireAuthorisation)
        Me.gbxReportMaster.Location = New System.Drawing.Point(342, 11)
        Me.gbxReportMaster.Name = "gbxReportMaster"
        Me.gbxReportMaster.Size = New System.Drawing.Size(333, 381)
        Me.gbxReportMaster.TabIndex = 39
        Me.gbxReportMaster.Text = "Report Master"
        '
        'chkShowAssessmentOnManagersReports
        '
        Me.chkShowAssessmentOnManagersReports.Location = New System.Drawing.Point(15, 74)
        Me.chkShowAssessmentOnManagersReports.Name = "chkShowAssessmentOnManagersReports"
        Me.chkShowAssessmentOnManagersReports.Size = New System.Drawing.Size(264, 20)
        Me.chkShowAssessmentOnManagersReports.TabIndex = 38
        Me.chkShowAssessmentOnManagersReports.Text = "Show Assessment On Managers Reports"
        UltraToolTipInfo61.ToolTipText = "Tick to make pupil reports require authorisation"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkShowAssessmentOnManagersReports, UltraToolTipInfo61)
        '
        'chkIncludeAdultPupils
        '
        Me.chkIncludeAdultPupils.Location = New System.Drawing.Point(15, 48)
        Me.chkIncludeAdultPupils.Name = "chkIncludeAdultPupils"
        Me.chkIncludeAdultPupils.Size = New System.Drawing.Size(226, 20)
        Me.chkIncludeAdultPupils.TabIndex = 37
        Me.chkIncludeAdultPupils.Text = "Include Adult Pupils"
        UltraToolTipInfo72.ToolTipText = "Tick to make adult pupil reports appear on Report Master"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeAdultPupils, UltraToolTipInfo72)
        '
        'chkPupilReportsRequireAuthorisation
        '
        Me.chkPupilReportsRequireAuthorisation.Location = New System.Drawing.Point(15, 22)
        Me.chkPupilReportsRequireAuthorisation.Name = "chkPupilReportsRequireAuthorisation"
        Me.chkPupilReportsRequireAuthorisation.Size = New System.Drawing.Size(226, 20)
        Me.chkPupilReportsRequireAuthorisation.TabIndex = 36
        Me.chkPupilReportsRequireAuthorisation.Text = "Pupil Reports Require Authorisation"
        UltraToolTipInfo73.ToolTipText = "Tick to make pupil reports require authorisation"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkPupilReportsRequireAuthorisation, UltraToolTipInfo73)
        '
        'gbxLiveTeacher
        '
        Me.gbxLiveTeacher.Controls.Add(Me.chkCanAddPupilsFromWaitingList)
        Me.gbxLiveTeacher.Controls.Add(Me.chkShowPaidIndicator)
        Me.gbxLiveTeacher.Controls.Add(Me.chkSyncPupilContactDetail)
        Me.gbxLiveTeacher.Controls.Add(Me.chkSyncMedAndDiet)
        Me.gbxLiveTeacher.Controls.Add(Me.UltraLabel11)
        Me.gbxLiveTeacher.Controls.Add(Me.chkCanChangeSessionDuration)
        Me.gbxLiveTeacher.Controls.Add(Me.chkCanAddPupils)
        Me.gbxLiveTeacher.Location = New System.Drawing.Point(3, 3)
        Me.gbxLiveTeacher.Name = "gbxLiveTeacher"
        Me.gbxLiveTeacher.Size = New System.Drawing.Size(333, 389)
        Me.gbxLiveTeacher.TabIndex = 38
        Me.gbxLiveTeacher.Text = "Live Teacher"
        '
        'chkCanAddPupilsFromWaitingList
        '
        Me.chkCanAddPupilsFromWaitingList.Location = New System.Drawing.Point(16, 82)
        Me.chkCanAddPupilsFromWaitingList.Name = "chkCanAddPupilsFromWaitingList"
        Me.chkCanAddPupilsFromWaitingList.Size = New System.Drawing.Size(291, 20)
        Me.chkCanAddPupilsFromWaitingList.TabIndex = 38
        Me.chkCanAddPupilsFromWaitingList.Text = "Add Pupils from Waiting List to Payer Billed Lessons"
        UltraToolTipInfo7.ToolTipText = "Tick to allow teacher to add pupils to school billed lessons"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCanAddPupilsFromWaitingList, UltraToolTipInfo7)
        '
        'chkShowPaidIndicator
        '
        Me.chkShowPaidIndicator.Location = New System.Drawing.Point(16, 186)
        Me.chkShowPaidIndicator.Name = "chkShowPaidIndicator"
        Me.chkShowPaidIndicator.Size = New System.Drawing.Size(226, 20)
        Me.chkShowPaidIndicator.TabIndex = 37
        Me.chkShowPaidIndicator.Text = "Show Paid Indicator on Register"
        UltraToolTipInfo8.ToolTipText = "Tick to allow teachers to show paid indicator on register"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkShowPaidIndicator, UltraToolTipInfo8)
        '
        'chkSyncPupilContactDetail
        '
        Me.chkSyncPupilContactDetail.Location = New System.Drawing.Point(16, 160)
        Me.chkSyncPupilContactDetail.Name = "chkSyncPupilContactDetail"
        Me.chkSyncPupilContactDetail.Size = New System.Drawing.Size(226, 20)
        Me.chkSyncPupilContactDetail.TabIndex = 35
        Me.chkSyncPupilContactDetail.Text = "Sync Pupil Contact Details"
        UltraToolTipInfo9.ToolTipText = "Tick to allow teachers to sync pupil contact details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSyncPupilContactDetail, UltraToolTipInfo9)
        '
        'chkSyncMedAndDiet
        '
        Me.chkSyncMedAndDiet.Location = New System.Drawing.Point(16, 134)
        Me.chkSyncMedAndDiet.Name = "chkSyncMedAndDiet"
        Me.chkSyncMedAndDiet.Size = New System.Drawing.Size(226, 20)
        Me.chkSyncMedAndDiet.TabIndex = 34
        Me.chkSyncMedAndDiet.Text = "Sync Pupil and Medical Dietary Notes"
        UltraToolTipInfo11.ToolTipText = "Tick to allow teachers to sync pupil and medical dietary notes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSyncMedAndDiet, UltraToolTipInfo11)
        '
        'UltraLabel11
        '
        Appearance60.TextHAlignAsString = "Left"
        Me.UltraLabel11.Appearance = Appearance60
        Me.UltraLabel11.Location = New System.Drawing.Point(16, 27)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(226, 23)
        Me.UltraLabel11.TabIndex = 33
        Me.UltraLabel11.Text = "Check the below boxes to allow teachers to:"
        '
        'chkCanChangeSessionDuration
        '
        Me.chkCanChangeSessionDuration.Location = New System.Drawing.Point(16, 108)
        Me.chkCanChangeSessionDuration.Name = "chkCanChangeSessionDuration"
        Me.chkCanChangeSessionDuration.Size = New System.Drawing.Size(226, 20)
        Me.chkCanChangeSessionDuration.TabIndex = 28
        Me.chkCanChangeSessionDuration.Text = "Change the Duration of Lessons"
        UltraToolTipInfo12.ToolTipText = "Tick to allow teachers to change the duration of lessons"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCanChangeSessionDuration, UltraToolTipInfo12)
        '
        'chkCanAddPupils
        '
        Me.chkCanAddPupils.Location = New System.Drawing.Point(16, 56)
        Me.chkCanAddPupils.Name = "chkCanAddPupils"
        Me.chkCanAddPupils.Size = New System.Drawing.Size(226, 20)
        Me.chkCanAddPupils.TabIndex = 27
        Me.chkCanAddPupils.Text = "Add Pupils to School Billed Lessons"
        UltraToolTipInfo28.ToolTipText = "Tick to allow teacher to add pupils to school billed lessons"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCanAddPupils, UltraToolTipInfo28)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl2.Controls.Add(Me.pbxHeaderLogo)
        Me.UltraTabPageControl2.Controls.Add(Me.pbxFooterLogo)
        Me.UltraTabPageControl2.Controls.Add(Me.btnHeaderLogo)
        Me.UltraTabPageControl2.Controls.Add(Me.btnDeleteHeaderLogo)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel6)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel7)
        Me.UltraTabPageControl2.Controls.Add(Me.btnFooterLogo)
        Me.UltraTabPageControl2.Controls.Add(Me.btnDeleteFooterLogo)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(984, 544)
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Location = New System.Drawing.Point(221, 19)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(100, 18)
        Me.UltraLabel5.TabIndex = 112
        Me.UltraLabel5.Text = "(Height: 150px)"
        '
        'pbxHeaderLogo
        '
        Me.pbxHeaderLogo.BackColor = System.Drawing.Color.Transparent
        Me.pbxHeaderLogo.BorderShadowColor = System.Drawing.Color.Empty
        Me.pbxHeaderLogo.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.pbxHeaderLogo.DrawBorderShadow = True
        Me.pbxHeaderLogo.Location = New System.Drawing.Point(82, 37)
        Me.pbxHeaderLogo.MaintainAspectRatio = False
        Me.pbxHeaderLogo.Name = "pbxHeaderLogo"
        Me.pbxHeaderLogo.Size = New System.Drawing.Size(481, 130)
        Me.pbxHeaderLogo.TabIndex = 104
        UltraToolTipInfo62.ToolTipText = "The header logo"
        UltraToolTipInfo62.ToolTipTitle = "Photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.pbxHeaderLogo, UltraToolTipInfo62)
        '
        'pbxFooterLogo
        '
        Me.pbxFooterLogo.BackColor = System.Drawing.Color.Transparent
        Me.pbxFooterLogo.BorderShadowColor = System.Drawing.Color.Empty
        Me.pbxFooterLogo.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.pbxFooterLogo.DrawBorderShadow = True
        Me.pbxFooterLogo.Location = New System.Drawing.Point(82, 207)
        Me.pbxFooterLogo.MaintainAspectRatio = False
        Me.pbxFooterLogo.Name = "pbxFooterLogo"
        Me.pbxFooterLogo.Size = New System.Drawing.Size(481, 130)
        Me.pbxFooterLogo.TabIndex = 108
        UltraToolTipInfo63.ToolTipText = "The footer logo"
        UltraToolTipInfo63.ToolTipTitle = "Photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.pbxFooterLogo, UltraToolTipInfo63)
        '
        'btnHeaderLogo
        '
        Me.btnHeaderLogo.Location = New System.Drawing.Point(156, 13)
        Me.btnHeaderLogo.Name = "btnHeaderLogo"
        Me.btnHeaderLogo.Size = New System.Drawing.Size(29, 23)
        Me.btnHeaderLogo.TabIndex = 106
        Me.btnHeaderLogo.Text = "...."
        UltraToolTipInfo64.ToolTipTextFormatted = "Click this button to<br/>browse to and import<br/>a stored photo.<br/>"
        UltraToolTipInfo64.ToolTipTitle = "Add Photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnHeaderLogo, UltraToolTipInfo64)
        '
        'btnDeleteHeaderLogo
        '
        Appearance73.Image = CType(resources.GetObject("Appearance21.Image"), Object)
        Appearance73.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance73.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnDeleteHeaderLogo.Appearance = Appearance73
        Me.btnDeleteHeaderLogo.Location = New System.Drawing.Point(187, 13)
        Me.btnDeleteHeaderLogo.Name = "btnDeleteHeaderLogo"
        Me.btnDeleteHeaderLogo.Size = New System.Drawing.Size(28, 23)
        Me.btnDeleteHeaderLogo.TabIndex = 107
        UltraToolTipInfo65.ToolTipTextFormatted = "Remove this image"
        UltraToolTipInfo65.ToolTipTitle = "Delete photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnDeleteHeaderLogo, UltraToolTipInfo65)
        '
        'UltraLabel6
        '
        Appearance74.TextHAlignAsString = "Left"
        Me.UltraLabel6.Appearance = Appearance74
        Me.UltraLabel6.Location = New System.Drawing.Point(82, 19)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(74, 18)
        Me.UltraLabel6.TabIndex = 105
        Me.UltraLabel6.Text = "Header Logo:"
        UltraToolTipInfo66.ToolTipText = "A photo of this pupil."
        UltraToolTipInfo66.ToolTipTitle = "Photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel6, UltraToolTipInfo66)
        '
        'UltraLabel7
        '
        Appearance75.TextHAlignAsString = "Left"
        Me.UltraLabel7.Appearance = Appearance75
        Me.UltraLabel7.Location = New System.Drawing.Point(82, 190)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(74, 23)
        Me.UltraLabel7.TabIndex = 109
        Me.UltraLabel7.Text = "Footer Logo:"
        UltraToolTipInfo67.ToolTipText = "A photo of this pupil."
        UltraToolTipInfo67.ToolTipTitle = "Photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel7, UltraToolTipInfo67)
        '
        'btnFooterLogo
        '
        Me.btnFooterLogo.Location = New System.Drawing.Point(156, 183)
        Me.btnFooterLogo.Name = "btnFooterLogo"
        Me.btnFooterLogo.Size = New System.Drawing.Size(29, 23)
        Me.btnFooterLogo.TabIndex = 110
        Me.btnFooterLogo.Text = "...."
        UltraToolTipInfo68.ToolTipTextFormatted = "Click this button to<br/>browse to and import<br/>a stored photo.<br/>"
        UltraToolTipInfo68.ToolTipTitle = "Add Photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFooterLogo, UltraToolTipInfo68)
        '
        'btnDeleteFooterLogo
        '
        Appearance76.Image = CType(resources.GetObject("Appearance24.Image"), Object)
        Appearance76.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance76.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnDeleteFooterLogo.Appearance = Appearance76
        Me.btnDeleteFooterLogo.Location = New System.Drawing.Point(187, 183)
        Me.btnDeleteFooterLogo.Name = "btnDeleteFooterLogo"
        Me.btnDeleteFooterLogo.Size = New System.Drawing.Size(28, 23)
        Me.btnDeleteFooterLogo.TabIndex = 111
        UltraToolTipInfo69.ToolTipTextFormatted = "Remove this image"
        UltraToolTipInfo69.ToolTipTitle = "Delete photo"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnDeleteFooterLogo, UltraToolTipInfo69)
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.txtDDFormURL)
        Me.UltraTabPageControl6.Controls.Add(Me.lblDDFormURL)
        Me.UltraTabPageControl6.Controls.Add(Me.txtTnCURL)
        Me.UltraTabPageControl6.Controls.Add(Me.lblTnCURL)
        Me.UltraTabPageControl6.Controls.Add(Me.txtHelpURL)
        Me.UltraTabPageControl6.Controls.Add(Me.lblHelpURL)
        Me.UltraTabPageControl6.Controls.Add(Me.txtReturnURL)
        Me.UltraTabPageControl6.Controls.Add(Me.lblReturnURL)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(984, 544)
        '
        'txtDDFormURL
        '
        Me.txtDDFormURL.Location = New System.Drawing.Point(202, 224)
        Me.txtDDFormURL.Name = "txtDDFormURL"
        Me.txtDDFormURL.ScrollBarDisplayStyle = Infragistics.Win.UltraWinScrollBar.ScrollBarDisplayStyle.Never
        Me.txtDDFormURL.Size = New System.Drawing.Size(396, 23)
        Me.txtDDFormURL.TabIndex = 9
        UltraToolTipInfo70.ToolTipTextFormatted = "The URL of the Direct<br/>Debit form that a<br/>user would need to<br/>print.<br/>"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDDFormURL, UltraToolTipInfo70)
        Me.txtDDFormURL.Value = ""
        '
        'lblDDFormURL
        '
        Me.lblDDFormURL.Location = New System.Drawing.Point(44, 224)
        Me.lblDDFormURL.Name = "lblDDFormURL"
        Me.lblDDFormURL.Size = New System.Drawing.Size(152, 23)
        Me.lblDDFormURL.TabIndex = 8
        Me.lblDDFormURL.Text = "Direct Debit Form URL"
        '
        'txtTnCURL
        '
        Me.txtTnCURL.Location = New System.Drawing.Point(202, 166)
        Me.txtTnCURL.Name = "txtTnCURL"
        Me.txtTnCURL.ScrollBarDisplayStyle = Infragistics.Win.UltraWinScrollBar.ScrollBarDisplayStyle.Never
        Me.txtTnCURL.Size = New System.Drawing.Size(396, 23)
        Me.txtTnCURL.TabIndex = 7
        UltraToolTipInfo71.ToolTipTextFormatted = "The URL of the Terms<br/>and Conditions."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTnCURL, UltraToolTipInfo71)
        Me.txtTnCURL.Value = ""
        '
        'lblTnCURL
        '
        Me.lblTnCURL.Location = New System.Drawing.Point(44, 166)
        Me.lblTnCURL.Name = "lblTnCURL"
        Me.lblTnCURL.Size = New System.Drawing.Size(152, 23)
        Me.lblTnCURL.TabIndex = 6
        Me.lblTnCURL.Text = "Terms and Conditions URL"
        '
        'txtHelpURL
        '
        Me.txtHelpURL.Location = New System.Drawing.Point(202, 108)
        Me.txtHelpURL.Name = "txtHelpURL"
        Me.txtHelpURL.ScrollBarDisplayStyle = Infragistics.Win.UltraWinScrollBar.ScrollBarDisplayStyle.Never
        Me.txtHelpURL.Size = New System.Drawing.Size(396, 23)
        Me.txtHelpURL.TabIndex = 5
        UltraToolTipInfo29.ToolTipTextFormatted = "This is the URL of the&edsp;<br/>help documentation.<br/>"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtHelpURL, UltraToolTipInfo29)
        Me.txtHelpURL.Value = ""
        '
        'lblHelpURL
        '
        Me.lblHelpURL.Location = New System.Drawing.Point(44, 108)
        Me.lblHelpURL.Name = "lblHelpURL"
        Me.lblHelpURL.Size = New System.Drawing.Size(152, 23)
        Me.lblHelpURL.TabIndex = 4
        Me.lblHelpURL.Text = "Help URL"
        '
        'txtReturnURL
        '
        Me.txtReturnURL.Location = New System.Drawing.Point(202, 50)
        Me.txtReturnURL.Name = "txtReturnURL"
        Me.txtReturnURL.ScrollBarDisplayStyle = Infragistics.Win.UltraWinScrollBar.ScrollBarDisplayStyle.Never
        Me.txtReturnURL.Size = New System.Drawing.Size(396, 23)
        Me.txtReturnURL.TabIndex = 1
        UltraToolTipInfo30.ToolTipTextFormatted = "This is the URL of the web <br/>page that a user would <br/>return to once a regist" & _
            "ration <br/>is complete."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtReturnURL, UltraToolTipInfo30)
        Me.txtReturnURL.Value = ""
        '
        'lblReturnURL
        '
        Me.lblReturnURL.Location = New System.Drawing.Point(44, 50)
        Me.lblReturnURL.Name = "lblReturnURL"
        Me.lblReturnURL.Size = New System.Drawing.Size(152, 23)
        Me.lblReturnURL.TabIndex = 0
        Me.lblReturnURL.Text = "Return URL"
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.txtTitle)
        Me.UltraTabPageControl7.Controls.Add(Me.lblTitle)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(984, 544)
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(8, 33)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(847, 471)
        Me.txtTitle.TabIndex = 3
        UltraToolTipInfo31.ToolTipText = "Enter the title text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTitle, UltraToolTipInfo31)
        Me.txtTitle.Value = ""
        '
        'lblTitle
        '
        Me.lblTitle.Location = New System.Drawing.Point(8, 13)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(186, 24)
        Me.lblTitle.TabIndex = 2
        Me.lblTitle.Text = "Title"
        '
        'UltraTabPageControl16
        '
        Me.UltraTabPageControl16.Controls.Add(Me.txtWelcomeText)
        Me.UltraTabPageControl16.Controls.Add(Me.UltraLabel21)
        Me.UltraTabPageControl16.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl16.Name = "UltraTabPageControl16"
        Me.UltraTabPageControl16.Size = New System.Drawing.Size(984, 544)
        '
        'txtWelcomeText
        '
        Me.txtWelcomeText.Location = New System.Drawing.Point(13, 34)
        Me.txtWelcomeText.Name = "txtWelcomeText"
        Me.txtWelcomeText.Size = New System.Drawing.Size(847, 453)
        Me.txtWelcomeText.TabIndex = 11
        UltraToolTipInfo32.ToolTipText = "Enter the welcome text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtWelcomeText, UltraToolTipInfo32)
        Me.txtWelcomeText.Value = ""
        '
        'UltraLabel21
        '
        Me.UltraLabel21.Location = New System.Drawing.Point(13, 14)
        Me.UltraLabel21.Name = "UltraLabel21"
        Me.UltraLabel21.Size = New System.Drawing.Size(186, 75)
        Me.UltraLabel21.TabIndex = 10
        Me.UltraLabel21.Text = "Welcome Text"
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.txtPayerRegistrationText)
        Me.UltraTabPageControl9.Controls.Add(Me.lblApplicationIntro)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(984, 544)
        '
        'txtPayerRegistrationText
        '
        Me.txtPayerRegistrationText.Location = New System.Drawing.Point(8, 33)
        Me.txtPayerRegistrationText.Name = "txtPayerRegistrationText"
        Me.txtPayerRegistrationText.Size = New System.Drawing.Size(847, 464)
        Me.txtPayerRegistrationText.TabIndex = 9
        UltraToolTipInfo33.ToolTipText = "Enter the payer registration text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerRegistrationText, UltraToolTipInfo33)
        Me.txtPayerRegistrationText.Value = ""
        '
        'lblApplicationIntro
        '
        Me.lblApplicationIntro.Location = New System.Drawing.Point(8, 13)
        Me.lblApplicationIntro.Name = "lblApplicationIntro"
        Me.lblApplicationIntro.Size = New System.Drawing.Size(186, 24)
        Me.lblApplicationIntro.TabIndex = 8
        Me.lblApplicationIntro.Text = "Payer Registration Text"
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.txtRegistrationIntro)
        Me.UltraTabPageControl8.Controls.Add(Me.lblRegistrationIntro)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(984, 544)
        '
        'txtRegistrationIntro
        '
        Me.txtRegistrationIntro.Location = New System.Drawing.Point(8, 33)
        Me.txtRegistrationIntro.Name = "txtRegistrationIntro"
        Me.txtRegistrationIntro.Size = New System.Drawing.Size(847, 458)
        Me.txtRegistrationIntro.TabIndex = 7
        UltraToolTipInfo34.ToolTipText = "Enter the registration introduction text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtRegistrationIntro, UltraToolTipInfo34)
        Me.txtRegistrationIntro.Value = ""
        '
        'lblRegistrationIntro
        '
        Me.lblRegistrationIntro.Location = New System.Drawing.Point(8, 13)
        Me.lblRegistrationIntro.Name = "lblRegistrationIntro"
        Me.lblRegistrationIntro.Size = New System.Drawing.Size(186, 24)
        Me.lblRegistrationIntro.TabIndex = 6
        Me.lblRegistrationIntro.Text = "Registration Introduction"
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Controls.Add(Me.txtActivityNotesText)
        Me.UltraTabPageControl12.Controls.Add(Me.lblActivityNotes)
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(984, 544)
        '
        'txtActivityNotesText
        '
        Me.txtActivityNotesText.Location = New System.Drawing.Point(5, 33)
        Me.txtActivityNotesText.Name = "txtActivityNotesText"
        Me.txtActivityNotesText.Size = New System.Drawing.Size(847, 462)
        Me.txtActivityNotesText.TabIndex = 13
        UltraToolTipInfo35.ToolTipText = "Enter the activity notes text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtActivityNotesText, UltraToolTipInfo35)
        Me.txtActivityNotesText.Value = ""
        '
        'lblActivityNotes
        '
        Me.lblActivityNotes.Location = New System.Drawing.Point(5, 13)
        Me.lblActivityNotes.Name = "lblActivityNotes"
        Me.lblActivityNotes.Size = New System.Drawing.Size(186, 24)
        Me.lblActivityNotes.TabIndex = 12
        Me.lblActivityNotes.Text = "Tuition/Membership text"
        '
        'UltraTabPageControl15
        '
        Me.UltraTabPageControl15.Controls.Add(Me.txtPupilText)
        Me.UltraTabPageControl15.Controls.Add(Me.UltraLabel18)
        Me.UltraTabPageControl15.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl15.Name = "UltraTabPageControl15"
        Me.UltraTabPageControl15.Size = New System.Drawing.Size(984, 544)
        '
        'txtPupilText
        '
        Me.txtPupilText.Location = New System.Drawing.Point(3, 28)
        Me.txtPupilText.Name = "txtPupilText"
        Me.txtPupilText.Size = New System.Drawing.Size(847, 459)
        Me.txtPupilText.TabIndex = 15
        UltraToolTipInfo36.ToolTipText = "Enter the pupil additional instructions text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilText, UltraToolTipInfo36)
        Me.txtPupilText.Value = ""
        '
        'UltraLabel18
        '
        Me.UltraLabel18.Location = New System.Drawing.Point(3, 8)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(186, 24)
        Me.UltraLabel18.TabIndex = 14
        Me.UltraLabel18.Text = "Pupil Additional Instructions"
        '
        'UltraTabPageControl13
        '
        Me.UltraTabPageControl13.Controls.Add(Me.txtParentText)
        Me.UltraTabPageControl13.Controls.Add(Me.UltraLabel19)
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(984, 544)
        '
        'txtParentText
        '
        Me.txtParentText.Location = New System.Drawing.Point(3, 25)
        Me.txtParentText.Name = "txtParentText"
        Me.txtParentText.Size = New System.Drawing.Size(847, 463)
        Me.txtParentText.TabIndex = 15
        UltraToolTipInfo37.ToolTipText = "Enter the parent/guardian additional instructions text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtParentText, UltraToolTipInfo37)
        Me.txtParentText.Value = ""
        '
        'UltraLabel19
        '
        Me.UltraLabel19.Location = New System.Drawing.Point(3, 5)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(246, 24)
        Me.UltraLabel19.TabIndex = 14
        Me.UltraLabel19.Text = "Parent/Guardian Additional Instructions"
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.txtPrivacy)
        Me.UltraTabPageControl10.Controls.Add(Me.lblPrivacy)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(984, 544)
        '
        'txtPrivacy
        '
        Me.txtPrivacy.Location = New System.Drawing.Point(8, 33)
        Me.txtPrivacy.Name = "txtPrivacy"
        Me.txtPrivacy.Size = New System.Drawing.Size(847, 459)
        Me.txtPrivacy.TabIndex = 11
        UltraToolTipInfo38.ToolTipText = "Enter the privacy text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPrivacy, UltraToolTipInfo38)
        Me.txtPrivacy.Value = ""
        '
        'lblPrivacy
        '
        Me.lblPrivacy.Location = New System.Drawing.Point(8, 13)
        Me.lblPrivacy.Name = "lblPrivacy"
        Me.lblPrivacy.Size = New System.Drawing.Size(186, 24)
        Me.lblPrivacy.TabIndex = 10
        Me.lblPrivacy.Text = "Privacy"
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Controls.Add(Me.txtPayment)
        Me.UltraTabPageControl11.Controls.Add(Me.lblPayment)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(984, 544)
        '
        'txtPayment
        '
        Me.txtPayment.Location = New System.Drawing.Point(8, 33)
        Me.txtPayment.Name = "txtPayment"
        Me.txtPayment.Size = New System.Drawing.Size(847, 461)
        Me.txtPayment.TabIndex = 13
        UltraToolTipInfo39.ToolTipText = "Enter the payment text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayment, UltraToolTipInfo39)
        Me.txtPayment.Value = ""
        '
        'lblPayment
        '
        Me.lblPayment.Location = New System.Drawing.Point(8, 13)
        Me.lblPayment.Name = "lblPayment"
        Me.lblPayment.Size = New System.Drawing.Size(186, 24)
        Me.lblPayment.TabIndex = 12
        Me.lblPayment.Text = "Payment"
        '
        'UltraTabPageControl18
        '
        Me.UltraTabPageControl18.Controls.Add(Me.txtCheckout)
        Me.UltraTabPageControl18.Controls.Add(Me.lblCheckout)
        Me.UltraTabPageControl18.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl18.Name = "UltraTabPageControl18"
        Me.UltraTabPageControl18.Size = New System.Drawing.Size(984, 544)
        '
        'txtCheckout
        '
        Me.txtCheckout.Location = New System.Drawing.Point(8, 33)
        Me.txtCheckout.Name = "txtCheckout"
        Me.txtCheckout.Size = New System.Drawing.Size(847, 446)
        Me.txtCheckout.TabIndex = 15
        UltraToolTipInfo40.ToolTipText = "Enter the payment text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtCheckout, UltraToolTipInfo40)
        Me.txtCheckout.Value = ""
        '
        'lblCheckout
        '
        Me.lblCheckout.Location = New System.Drawing.Point(8, 13)
        Me.lblCheckout.Name = "lblCheckout"
        Me.lblCheckout.Size = New System.Drawing.Size(186, 24)
        Me.lblCheckout.TabIndex = 14
        Me.lblCheckout.Text = "Checkout"
        '
        'UltraTabPageControl17
        '
        Me.UltraTabPageControl17.Controls.Add(Me.txtVenue)
        Me.UltraTabPageControl17.Controls.Add(Me.lblVenue)
        Me.UltraTabPageControl17.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl17.Name = "UltraTabPageControl17"
        Me.UltraTabPageControl17.Size = New System.Drawing.Size(972, 495)
        '
        'txtVenue
        '
        Me.txtVenue.Location = New System.Drawing.Point(14, 47)
        Me.txtVenue.Name = "txtVenue"
        Me.txtVenue.Size = New System.Drawing.Size(847, 443)
        Me.txtVenue.TabIndex = 14
        UltraToolTipInfo41.ToolTipText = "Enter the payment text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtVenue, UltraToolTipInfo41)
        Me.txtVenue.Value = ""
        '
        'lblVenue
        '
        Me.lblVenue.Location = New System.Drawing.Point(16, 18)
        Me.lblVenue.Name = "lblVenue"
        Me.lblVenue.Size = New System.Drawing.Size(100, 23)
        Me.lblVenue.TabIndex = 0
        Me.lblVenue.Text = "Venue text"
        '
        'tcMain
        '
        Me.tcMain.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl3)
        Me.tcMain.Location = New System.Drawing.Point(0, 0)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tcMain.Size = New System.Drawing.Size(200, 100)
        Me.tcMain.TabIndex = 0
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(1, 20)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(196, 77)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.gbxPupilLessons)
        Me.UltraTabPageControl3.Controls.Add(Me.gbxPupilConcentDates)
        Me.UltraTabPageControl3.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(870, 532)
        '
        'gbxPupilLessons
        '
        Me.gbxPupilLessons.BackColor = System.Drawing.Color.Transparent
        Me.gbxPupilLessons.Controls.Add(Me.chkGroupDurationPerPupil)
        Me.gbxPupilLessons.Location = New System.Drawing.Point(565, 262)
        Me.gbxPupilLessons.Name = "gbxPupilLessons"
        Me.gbxPupilLessons.Size = New System.Drawing.Size(286, 259)
        Me.InboxControlStyler1.SetStyleSettings(Me.gbxPupilLessons, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.gbxPupilLessons.TabIndex = 59
        Me.gbxPupilLessons.TabStop = False
        Me.gbxPupilLessons.Text = "Lessons Delivered to Group of Pupils"
        '
        'chkGroupDurationPerPupil
        '
        Me.chkGroupDurationPerPupil.Location = New System.Drawing.Point(25, 29)
        Me.chkGroupDurationPerPupil.Name = "chkGroupDurationPerPupil"
        Me.chkGroupDurationPerPupil.Size = New System.Drawing.Size(255, 20)
        Me.chkGroupDurationPerPupil.TabIndex = 36
        Me.chkGroupDurationPerPupil.Text = "Duration is per pupil as opposed to per group"
        UltraToolTipInfo42.ToolTipTextFormatted = "Tick the box to use Areas. <br/>Un-tick the box to switch <br/>off Areas."
        UltraToolTipInfo42.ToolTipTitle = "Use Areas"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkGroupDurationPerPupil, UltraToolTipInfo42)
        '
        'gbxPupilConcentDates
        '
        Me.gbxPupilConcentDates.BackColor = System.Drawing.Color.Transparent
        Me.gbxPupilConcentDates.Controls.Add(Me.txtConsentDate1Dsc)
        Me.gbxPupilConcentDates.Controls.Add(Me.txtConsentDate4Dsc)
        Me.gbxPupilConcentDates.Controls.Add(Me.UltraLabel1)
        Me.gbxPupilConcentDates.Controls.Add(Me.UltraLabel2)
        Me.gbxPupilConcentDates.Controls.Add(Me.txtConsentDate3Dsc)
        Me.gbxPupilConcentDates.Controls.Add(Me.UltraLabel3)
        Me.gbxPupilConcentDates.Controls.Add(Me.txtConsentDate2Dsc)
        Me.gbxPupilConcentDates.Controls.Add(Me.UltraLabel4)
        Me.gbxPupilConcentDates.Location = New System.Drawing.Point(565, 4)
        Me.gbxPupilConcentDates.Name = "gbxPupilConcentDates"
        Me.gbxPupilConcentDates.Size = New System.Drawing.Size(286, 252)
        Me.InboxControlStyler1.SetStyleSettings(Me.gbxPupilConcentDates, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.gbxPupilConcentDates.TabIndex = 58
        Me.gbxPupilConcentDates.TabStop = False
        Me.gbxPupilConcentDates.Text = "Pupil Consent Dates"
        '
        'txtConsentDate1Dsc
        '
        Me.txtConsentDate1Dsc.Location = New System.Drawing.Point(16, 44)
        Me.txtConsentDate1Dsc.Name = "txtConsentDate1Dsc"
        Me.txtConsentDate1Dsc.Size = New System.Drawing.Size(169, 21)
        Me.txtConsentDate1Dsc.TabIndex = 50
        UltraToolTipInfo43.ToolTipTextFormatted = "Type a description for <br/>the first consent date <br/>box on a pupil record."
        UltraToolTipInfo43.ToolTipTitle = "Consent Date 1 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtConsentDate1Dsc, UltraToolTipInfo43)
        '
        'txtConsentDate4Dsc
        '
        Me.txtConsentDate4Dsc.Location = New System.Drawing.Point(14, 219)
        Me.txtConsentDate4Dsc.Name = "txtConsentDate4Dsc"
        Me.txtConsentDate4Dsc.Size = New System.Drawing.Size(171, 21)
        Me.txtConsentDate4Dsc.TabIndex = 53
        UltraToolTipInfo44.ToolTipTextFormatted = "Type a description for <br/>the fourth consent date <br/>box on a pupil record."
        UltraToolTipInfo44.ToolTipTitle = "Consent Date 4 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtConsentDate4Dsc, UltraToolTipInfo44)
        '
        'UltraLabel1
        '
        Appearance29.TextHAlignAsString = "Left"
        Me.UltraLabel1.Appearance = Appearance29
        Me.UltraLabel1.Location = New System.Drawing.Point(14, 23)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(107, 23)
        Me.UltraLabel1.TabIndex = 46
        Me.UltraLabel1.Text = "Date 1 Description"
        UltraToolTipInfo45.ToolTipTextFormatted = "Type a description for <br/>the first consent date <br/>box on a pupil record."
        UltraToolTipInfo45.ToolTipTitle = "Consent Date 1 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo45)
        '
        'UltraLabel2
        '
        Appearance28.TextHAlignAsString = "Left"
        Me.UltraLabel2.Appearance = Appearance28
        Me.UltraLabel2.Location = New System.Drawing.Point(14, 83)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(107, 23)
        Me.UltraLabel2.TabIndex = 47
        Me.UltraLabel2.Text = "Date 2 Description"
        UltraToolTipInfo47.ToolTipTextFormatted = "Type a description for <br/>the second consent date <br/>box on a pupil record."
        UltraToolTipInfo47.ToolTipTitle = "Consent Date 2 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel2, UltraToolTipInfo47)
        '
        'txtConsentDate3Dsc
        '
        Me.txtConsentDate3Dsc.Location = New System.Drawing.Point(14, 157)
        Me.txtConsentDate3Dsc.Name = "txtConsentDate3Dsc"
        Me.txtConsentDate3Dsc.Size = New System.Drawing.Size(171, 21)
        Me.txtConsentDate3Dsc.TabIndex = 52
        UltraToolTipInfo48.ToolTipTextFormatted = "Type a description for <br/>the third consent date <br/>box on a pupil record."
        UltraToolTipInfo48.ToolTipTitle = "Consent Date 3 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtConsentDate3Dsc, UltraToolTipInfo48)
        '
        'UltraLabel3
        '
        Appearance32.TextHAlignAsString = "Left"
        Me.UltraLabel3.Appearance = Appearance32
        Me.UltraLabel3.Location = New System.Drawing.Point(14, 142)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(116, 23)
        Me.UltraLabel3.TabIndex = 48
        Me.UltraLabel3.Text = "Date 3 Description"
        UltraToolTipInfo49.ToolTipTextFormatted = "Type a description for <br/>the third consent date <br/>box on a pupil record."
        UltraToolTipInfo49.ToolTipTitle = "Consent Date 3 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel3, UltraToolTipInfo49)
        '
        'txtConsentDate2Dsc
        '
        Me.txtConsentDate2Dsc.Location = New System.Drawing.Point(16, 106)
        Me.txtConsentDate2Dsc.Name = "txtConsentDate2Dsc"
        Me.txtConsentDate2Dsc.Size = New System.Drawing.Size(169, 21)
        Me.txtConsentDate2Dsc.TabIndex = 51
        UltraToolTipInfo52.ToolTipTextFormatted = "Type a description for <br/>the second consent date <br/>box on a pupil record."
        UltraToolTipInfo52.ToolTipTitle = "Consent Date 2 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtConsentDate2Dsc, UltraToolTipInfo52)
        '
        'UltraLabel4
        '
        Appearance34.TextHAlignAsString = "Left"
        Me.UltraLabel4.Appearance = Appearance34
        Me.UltraLabel4.Location = New System.Drawing.Point(14, 200)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(116, 23)
        Me.UltraLabel4.TabIndex = 49
        Me.UltraLabel4.Text = "Date 4 Description"
        UltraToolTipInfo53.ToolTipTextFormatted = "Type a description for <br/>the fourth consent date <br/>box on a pupil record."
        UltraToolTipInfo53.ToolTipTitle = "Consent Date 4 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel4, UltraToolTipInfo53)
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkUseProvisionPupilCount)
        Me.GroupBox1.Controls.Add(Me.chkUseComplexProvisions)
        Me.GroupBox1.Controls.Add(Me.chkUseInstruments)
        Me.GroupBox1.Controls.Add(Me.chkUseSubsidies)
        Me.GroupBox1.Controls.Add(Me.chkUseRemissions)
        Me.GroupBox1.Controls.Add(Me.chkUseSubjects)
        Me.GroupBox1.Controls.Add(Me.chkUseActivityGroups)
        Me.GroupBox1.Controls.Add(Me.chkUseSponsors)
        Me.GroupBox1.Controls.Add(Me.chkUseSubscriptions)
        Me.GroupBox1.Controls.Add(Me.chkUseActivityClassifications)
        Me.GroupBox1.Controls.Add(Me.chkUseCoachRoutes)
        Me.GroupBox1.Controls.Add(Me.chkUseTeacherContracts)
        Me.GroupBox1.Controls.Add(Me.chkUsePayscales)
        Me.GroupBox1.Controls.Add(Me.chkUseGenres)
        Me.GroupBox1.Controls.Add(Me.chkUseEthnicGroups)
        Me.GroupBox1.Controls.Add(Me.chkUseApplications)
        Me.GroupBox1.Controls.Add(Me.chkUseWaitingList)
        Me.GroupBox1.Controls.Add(Me.chkShuffleForwardSkippedBiweekly)
        Me.GroupBox1.Controls.Add(Me.chkUseScheduleStatus)
        Me.GroupBox1.Controls.Add(Me.UltraLabel9)
        Me.GroupBox1.Controls.Add(Me.cboAcademicYearStart)
        Me.GroupBox1.Controls.Add(Me.chkAllowDuplicatePupilTuition)
        Me.GroupBox1.Controls.Add(Me.chkScheduleUseTravelMileage)
        Me.GroupBox1.Controls.Add(Me.chkScheduleUseTravel)
        Me.GroupBox1.Controls.Add(Me.chkScheduleUseBreaks)
        Me.GroupBox1.Controls.Add(Me.chkUseResourceLocation)
        Me.GroupBox1.Controls.Add(Me.chkUseProvisionMaxSessions)
        Me.GroupBox1.Controls.Add(Me.chkUseArea)
        Me.GroupBox1.Controls.Add(Me.txtAllocHoursText)
        Me.GroupBox1.Controls.Add(Me.chkUseSector)
        Me.GroupBox1.Controls.Add(Me.lblUseAllocHours)
        Me.GroupBox1.Controls.Add(Me.chkUseFaculty)
        Me.GroupBox1.Controls.Add(Me.chkUseAllocHours)
        Me.GroupBox1.Controls.Add(Me.chkUseFunding)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(546, 517)
        Me.InboxControlStyler1.SetStyleSettings(Me.GroupBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.GroupBox1.TabIndex = 57
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'chkUseProvisionPupilCount
        '
        Me.chkUseProvisionPupilCount.BackColor = System.Drawing.Color.Transparent
        Me.chkUseProvisionPupilCount.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseProvisionPupilCount.Location = New System.Drawing.Point(230, 244)
        Me.chkUseProvisionPupilCount.Name = "chkUseProvisionPupilCount"
        Me.chkUseProvisionPupilCount.Size = New System.Drawing.Size(244, 20)
        Me.chkUseProvisionPupilCount.TabIndex = 66
        Me.chkUseProvisionPupilCount.Text = "Use Provision Pupil Count"
        UltraToolTipInfo189.ToolTipText = "Enables a field on a provision of tuition to record the number of pupils that wi" & _
            "ll be attending the provision. This for use when the details of the pupils are n" & _
            "ot known or are not important."
        UltraToolTipInfo189.ToolTipTitle = "Use Allocated Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseProvisionPupilCount, UltraToolTipInfo189)
        '
        'chkUseComplexProvisions
        '
        Me.chkUseComplexProvisions.BackColor = System.Drawing.Color.Transparent
        Me.chkUseComplexProvisions.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseComplexProvisions.Location = New System.Drawing.Point(230, 218)
        Me.chkUseComplexProvisions.Name = "chkUseComplexProvisions"
        Me.chkUseComplexProvisions.Size = New System.Drawing.Size(244, 20)
        Me.chkUseComplexProvisions.TabIndex = 65
        Me.chkUseComplexProvisions.Text = "Use Complex Provisions"
        UltraToolTipInfo182.ToolTipTextFormatted = "Tick the box to include a column<br/>to specify the millage a teacher <br/>is allow" & _
            "ed to claim for an activity<br/>"
        UltraToolTipInfo182.ToolTipTitle = "Use Allocated Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseComplexProvisions, UltraToolTipInfo182)
        '
        'chkUseInstruments
        '
        Me.chkUseInstruments.Location = New System.Drawing.Point(23, 296)
        Me.chkUseInstruments.Name = "chkUseInstruments"
        Me.chkUseInstruments.Size = New System.Drawing.Size(166, 20)
        Me.chkUseInstruments.TabIndex = 12
        Me.chkUseInstruments.Text = "Use Instruments"
        UltraToolTipInfo187.ToolTipTextFormatted = "Tick the box if you want to<br/>use instrument locations.<br/>To switch off instrum" & _
            "ent<br/>locations, un-tick the box.<br/>"
        UltraToolTipInfo187.ToolTipTitle = "Use Instrument Locations"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseInstruments, UltraToolTipInfo187)
        '
        'chkUseSubsidies
        '
        Me.chkUseSubsidies.Location = New System.Drawing.Point(230, 45)
        Me.chkUseSubsidies.Name = "chkUseSubsidies"
        Me.chkUseSubsidies.Size = New System.Drawing.Size(195, 20)
        Me.chkUseSubsidies.TabIndex = 20
        Me.chkUseSubsidies.Text = "Use Subsidies"
        UltraToolTipInfo101.ToolTipTextFormatted = "Tick the box to use Areas. <br/>Un-tick the box to switch <br/>off Areas."
        UltraToolTipInfo101.ToolTipTitle = "Use Areas"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseSubsidies, UltraToolTipInfo101)
        '
        'chkUseRemissions
        '
        Me.chkUseRemissions.Location = New System.Drawing.Point(23, 374)
        Me.chkUseRemissions.Name = "chkUseRemissions"
        Me.chkUseRemissions.Size = New System.Drawing.Size(195, 20)
        Me.chkUseRemissions.TabIndex = 15
        Me.chkUseRemissions.Text = "Use Remissions"
        UltraToolTipInfo173.ToolTipTextFormatted = "Tick the box to use Areas. <br/>Un-tick the box to switch <br/>off Areas."
        UltraToolTipInfo173.ToolTipTitle = "Use Areas"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseRemissions, UltraToolTipInfo173)
        '
        'chkUseSubjects
        '
        Me.chkUseSubjects.Location = New System.Drawing.Point(23, 426)
        Me.chkUseSubjects.Name = "chkUseSubjects"
        Me.chkUseSubjects.Size = New System.Drawing.Size(156, 20)
        Me.chkUseSubjects.TabIndex = 17
        Me.chkUseSubjects.Text = "Use Subjects"
        UltraToolTipInfo179.ToolTipTextFormatted = "Tick the box to use Areas. <br/>Un-tick the box to switch <br/>off Areas."
        UltraToolTipInfo179.ToolTipTitle = "Use Areas"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseSubjects, UltraToolTipInfo179)
        '
        'chkUseActivityGroups
        '
        Me.chkUseActivityGroups.Location = New System.Drawing.Point(23, 45)
        Me.chkUseActivityGroups.Name = "chkUseActivityGroups"
        Me.chkUseActivityGroups.Size = New System.Drawing.Size(195, 20)
        Me.chkUseActivityGroups.TabIndex = 2
        Me.chkUseActivityGroups.Text = "Use Activity Group"
        UltraToolTipInfo183.ToolTipTextFormatted = "Tick the box to use Areas. <br/>Un-tick the box to switch <br/>off Areas."
        UltraToolTipInfo183.ToolTipTitle = "Use Areas"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseActivityGroups, UltraToolTipInfo183)
        '
        'chkUseSponsors
        '
        Me.chkUseSponsors.Location = New System.Drawing.Point(230, 19)
        Me.chkUseSponsors.Name = "chkUseSponsors"
        Me.chkUseSponsors.Size = New System.Drawing.Size(195, 20)
        Me.chkUseSponsors.TabIndex = 19
        Me.chkUseSponsors.Text = "Use Sponsors"
        UltraToolTipInfo176.ToolTipTextFormatted = "Tick the box to use Areas. <br/>Un-tick the box to switch <br/>off Areas."
        UltraToolTipInfo176.ToolTipTitle = "Use Areas"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseSponsors, UltraToolTipInfo176)
        '
        'chkUseSubscriptions
        '
        Me.chkUseSubscriptions.BackColor = System.Drawing.Color.Transparent
        Me.chkUseSubscriptions.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseSubscriptions.Location = New System.Drawing.Point(230, 69)
        Me.chkUseSubscriptions.Name = "chkUseSubscriptions"
        Me.chkUseSubscriptions.Size = New System.Drawing.Size(146, 20)
        Me.chkUseSubscriptions.TabIndex = 21
        Me.chkUseSubscriptions.Text = "Use Subscriptions"
        UltraToolTipInfo105.ToolTipTextFormatted = "Tick the box to include a column<br/>to specify the millage a teacher <br/>is allow" & _
            "ed to claim for an activity<br/>"
        UltraToolTipInfo105.ToolTipTitle = "Use Allocated Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseSubscriptions, UltraToolTipInfo105)
        '
        'chkUseActivityClassifications
        '
        Me.chkUseActivityClassifications.Location = New System.Drawing.Point(23, 19)
        Me.chkUseActivityClassifications.Name = "chkUseActivityClassifications"
        Me.chkUseActivityClassifications.Size = New System.Drawing.Size(195, 20)
        Me.chkUseActivityClassifications.TabIndex = 1
        Me.chkUseActivityClassifications.Text = "Use Activity Classifications"
        UltraToolTipInfo188.ToolTipTextFormatted = "Tick the box to use Areas. <br/>Un-tick the box to switch <br/>off Areas."
        UltraToolTipInfo188.ToolTipTitle = "Use Areas"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseActivityClassifications, UltraToolTipInfo188)
        '
        'chkUseCoachRoutes
        '
        Me.chkUseCoachRoutes.Location = New System.Drawing.Point(23, 192)
        Me.chkUseCoachRoutes.Name = "chkUseCoachRoutes"
        Me.chkUseCoachRoutes.Size = New System.Drawing.Size(195, 20)
        Me.chkUseCoachRoutes.TabIndex = 8
        Me.chkUseCoachRoutes.Text = "Use Coach Routes"
        UltraToolTipInfo190.ToolTipTextFormatted = "Tick the box to use Areas. <br/>Un-tick the box to switch <br/>off Areas."
        UltraToolTipInfo190.ToolTipTitle = "Use Areas"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseCoachRoutes, UltraToolTipInfo190)
        '
        'chkUseTeacherContracts
        '
        Me.chkUseTeacherContracts.Location = New System.Drawing.Point(230, 117)
        Me.chkUseTeacherContracts.Name = "chkUseTeacherContracts"
        Me.chkUseTeacherContracts.Size = New System.Drawing.Size(195, 20)
        Me.chkUseTeacherContracts.TabIndex = 23
        Me.chkUseTeacherContracts.Text = "Use Teacher Contracts"
        UltraToolTipInfo174.ToolTipTextFormatted = "Tick the box to use Areas. <br/>Un-tick the box to switch <br/>off Areas."
        UltraToolTipInfo174.ToolTipTitle = "Use Areas"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseTeacherContracts, UltraToolTipInfo174)
        '
        'chkUsePayscales
        '
        Me.chkUsePayscales.Location = New System.Drawing.Point(23, 348)
        Me.chkUsePayscales.Name = "chkUsePayscales"
        Me.chkUsePayscales.Size = New System.Drawing.Size(195, 20)
        Me.chkUsePayscales.TabIndex = 14
        Me.chkUsePayscales.Text = "Use Payscales"
        UltraToolTipInfo102.ToolTipTextFormatted = "Tick the box to use Areas. <br/>Un-tick the box to switch <br/>off Areas."
        UltraToolTipInfo102.ToolTipTitle = "Use Areas"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUsePayscales, UltraToolTipInfo102)
        '
        'chkUseGenres
        '
        Me.chkUseGenres.Location = New System.Drawing.Point(23, 270)
        Me.chkUseGenres.Name = "chkUseGenres"
        Me.chkUseGenres.Size = New System.Drawing.Size(195, 20)
        Me.chkUseGenres.TabIndex = 11
        Me.chkUseGenres.Text = "Use Genres"
        UltraToolTipInfo186.ToolTipTextFormatted = "Tick the box to use Areas. <br/>Un-tick the box to switch <br/>off Areas."
        UltraToolTipInfo186.ToolTipTitle = "Use Areas"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseGenres, UltraToolTipInfo186)
        '
        'chkUseEthnicGroups
        '
        Me.chkUseEthnicGroups.Location = New System.Drawing.Point(23, 218)
        Me.chkUseEthnicGroups.Name = "chkUseEthnicGroups"
        Me.chkUseEthnicGroups.Size = New System.Drawing.Size(195, 20)
        Me.chkUseEthnicGroups.TabIndex = 9
        Me.chkUseEthnicGroups.Text = "Use EthnicGroups"
        UltraToolTipInfo74.ToolTipTextFormatted = "Tick the box to use Areas. <br/>Un-tick the box to switch <br/>off Areas."
        UltraToolTipInfo74.ToolTipTitle = "Use Areas"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseEthnicGroups, UltraToolTipInfo74)
        '
        'chkUseApplications
        '
        Me.chkUseApplications.BackColor = System.Drawing.Color.Transparent
        Me.chkUseApplications.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseApplications.Location = New System.Drawing.Point(23, 71)
        Me.chkUseApplications.Name = "chkUseApplications"
        Me.chkUseApplications.Size = New System.Drawing.Size(195, 20)
        Me.chkUseApplications.TabIndex = 3
        Me.chkUseApplications.Text = "Use Applications"
        UltraToolTipInfo75.ToolTipTextFormatted = "Tick the box to include a column<br/>to specify the millage a teacher <br/>is allow" & _
            "ed to claim for an activity<br/>"
        UltraToolTipInfo75.ToolTipTitle = "Use Allocated Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseApplications, UltraToolTipInfo75)
        '
        'chkUseWaitingList
        '
        Me.chkUseWaitingList.BackColor = System.Drawing.Color.Transparent
        Me.chkUseWaitingList.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseWaitingList.Location = New System.Drawing.Point(230, 194)
        Me.chkUseWaitingList.Name = "chkUseWaitingList"
        Me.chkUseWaitingList.Size = New System.Drawing.Size(244, 20)
        Me.chkUseWaitingList.TabIndex = 27
        Me.chkUseWaitingList.Text = "Use Waiting Lists"
        UltraToolTipInfo76.ToolTipTextFormatted = "Tick the box to include a column<br/>to specify the millage a teacher <br/>is allow" & _
            "ed to claim for an activity<br/>"
        UltraToolTipInfo76.ToolTipTitle = "Use Allocated Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseWaitingList, UltraToolTipInfo76)
        '
        'chkShuffleForwardSkippedBiweekly
        '
        Me.chkShuffleForwardSkippedBiweekly.BackColor = System.Drawing.Color.Transparent
        Me.chkShuffleForwardSkippedBiweekly.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkShuffleForwardSkippedBiweekly.Location = New System.Drawing.Point(230, 293)
        Me.chkShuffleForwardSkippedBiweekly.Name = "chkShuffleForwardSkippedBiweekly"
        Me.chkShuffleForwardSkippedBiweekly.Size = New System.Drawing.Size(249, 20)
        Me.chkShuffleForwardSkippedBiweekly.TabIndex = 29
        Me.chkShuffleForwardSkippedBiweekly.Text = "Shuffle Forward Skipped Biweekly Sessions"
        UltraToolTipInfo81.ToolTipTextFormatted = "Tick the box to include a column<br/>to specify the millage a teacher <br/>is allow" & _
            "ed to claim for an activity<br/>"
        UltraToolTipInfo81.ToolTipTitle = "Use Allocated Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkShuffleForwardSkippedBiweekly, UltraToolTipInfo81)
        '
        'chkUseScheduleStatus
        '
        Me.chkUseScheduleStatus.BackColor = System.Drawing.Color.Transparent
        Me.chkUseScheduleStatus.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseScheduleStatus.Location = New System.Drawing.Point(23, 452)
        Me.chkUseScheduleStatus.Name = "chkUseScheduleStatus"
        Me.chkUseScheduleStatus.Size = New System.Drawing.Size(195, 20)
        Me.chkUseScheduleStatus.TabIndex = 18
        Me.chkUseScheduleStatus.Text = "Use 'Status' on the schedule"
        UltraToolTipInfo91.ToolTipTextFormatted = "Tick the box to include a column<br/>to specify the millage a teacher <br/>is allow" & _
            "ed to claim for an activity<br/>"
        UltraToolTipInfo91.ToolTipTitle = "Use Allocated Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseScheduleStatus, UltraToolTipInfo91)
        '
        'UltraLabel9
        '
        Appearance35.TextHAlignAsString = "Left"
        Me.UltraLabel9.Appearance = Appearance35
        Me.UltraLabel9.Location = New System.Drawing.Point(230, 348)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(156, 19)
        Me.UltraLabel9.TabIndex = 64
        Me.UltraLabel9.Text = "First Month of Academic Year:"
        UltraToolTipInfo77.ToolTipTextFormatted = "Type a description for <br/>the first consent date <br/>box on a pupil record."
        UltraToolTipInfo77.ToolTipTitle = "Consent Date 1 Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel9, UltraToolTipInfo77)
        '
        'cboAcademicYearStart
        '
        Me.cboAcademicYearStart.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Me.cboAcademicYearStart.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        ValueListItem1.DataValue = CType(1, Byte)
        ValueListItem1.DisplayText = "Jan"
        ValueListItem2.DataValue = CType(2, Byte)
        ValueListItem2.DisplayText = "Feb"
        ValueListItem3.DataValue = CType(3, Byte)
        ValueListItem3.DisplayText = "Mar"
        ValueListItem4.DataValue = CType(4, Byte)
        ValueListItem4.DisplayText = "Apr"
        ValueListItem5.DataValue = CType(5, Byte)
        ValueListItem5.DisplayText = "May"
        ValueListItem6.DataValue = CType(6, Byte)
        ValueListItem6.DisplayText = "Jun"
        ValueListItem7.DataValue = CType(7, Byte)
        ValueListItem7.DisplayText = "Jul"
        ValueListItem8.DataValue = CType(8, Byte)
        ValueListItem8.DisplayText = "Aug"
        ValueListItem9.DataValue = CType(9, Byte)
        ValueListItem9.DisplayText = "Sep"
        ValueListItem10.DataValue = CType(10, Byte)
        ValueListItem10.DisplayText = "Oct"
        ValueListItem11.DataValue = CType(11, Byte)
        ValueListItem11.DisplayText = "Nov"
        ValueListItem12.DataValue = CType(12, Byte)
        ValueListItem12.DisplayText = "Dec"
        Me.cboAcademicYearStart.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10, ValueListItem11, ValueListItem12})
        Me.cboAcademicYearStart.Location = New System.Drawing.Point(392, 345)
        Me.cboAcademicYearStart.Name = "cboAcademicYearStart"
        Me.cboAcademicYearStart.Size = New System.Drawing.Size(87, 21)
        Me.cboAcademicYearStart.TabIndex = 31
        '
        'chkAllowDuplicatePupilTuition
        '
        Me.chkAllowDuplicatePupilTuition.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowDuplicatePupilTuition.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAllowDuplicatePupilTuition.Location = New System.Drawing.Point(230, 273)
        Me.chkAllowDuplicatePupilTuition.Name = "chkAllowDuplicatePupilTuition"
        Me.chkAllowDuplicatePupilTuition.Size = New System.Drawing.Size(134, 14)
        Me.chkAllowDuplicatePupilTuition.TabIndex = 28
        Me.chkAllowDuplicatePupilTuition.Text = "Allow Duplicate Pupil Tuition"
        UltraToolTipInfo82.ToolTipTextFormatted = "Tick the box to allow the same<br/>Pupil to be added to a lesson&edsp;<br/>more tha" & _
            "n once<br/>"
        UltraToolTipInfo82.ToolTipTitle = "Use Allocated Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAllowDuplicatePupilTuition, UltraToolTipInfo82)
        '
        'chkScheduleUseTravelMileage
        '
        Me.chkScheduleUseTravelMileage.BackColor = System.Drawing.Color.Transparent
        Me.chkScheduleUseTravelMileage.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkScheduleUseTravelMileage.Location = New System.Drawing.Point(230, 143)
        Me.chkScheduleUseTravelMileage.Name = "chkScheduleUseTravelMileage"
        Me.chkScheduleUseTravelMileage.Size = New System.Drawing.Size(244, 20)
        Me.chkScheduleUseTravelMileage.TabIndex = 24
        Me.chkScheduleUseTravelMileage.Text = "Use Travel Mileage in Teacher Schedule"
        UltraToolTipInfo90.ToolTipTextFormatted = "Tick the box to include a column<br/>to specify the millage a teacher <br/>is allow" & _
            "ed to claim for an activity<br/>"
        UltraToolTipInfo90.ToolTipTitle = "Use Allocated Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkScheduleUseTravelMileage, UltraToolTipInfo90)
        '
        'chkScheduleUseTravel
        '
        Me.chkScheduleUseTravel.BackColor = System.Drawing.Color.Transparent
        Me.chkScheduleUseTravel.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkScheduleUseTravel.Location = New System.Drawing.Point(230, 171)
        Me.chkScheduleUseTravel.Name = "chkScheduleUseTravel"
        Me.chkScheduleUseTravel.Size = New System.Drawing.Size(244, 17)
        Me.chkScheduleUseTravel.TabIndex = 25
        Me.chkScheduleUseTravel.Text = "Use Travel Time in Teacher Schedule"
        UltraToolTipInfo78.ToolTipTextFormatted = "Tick the box to include a column to<br/>specify the travel time a teacher gets<br/>" & _
            "for an activity."
        UltraToolTipInfo78.ToolTipTitle = "Use Allocated Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkScheduleUseTravel, UltraToolTipInfo78)
        '
        'chkScheduleUseBreaks
        '
        Me.chkScheduleUseBreaks.BackColor = System.Drawing.Color.White
        Me.chkScheduleUseBreaks.BackColorInternal = System.Drawing.Color.White
        Me.chkScheduleUseBreaks.Location = New System.Drawing.Point(23, 143)
        Me.chkScheduleUseBreaks.Name = "chkScheduleUseBreaks"
        Me.chkScheduleUseBreaks.Size = New System.Drawing.Size(229, 17)
        Me.chkScheduleUseBreaks.TabIndex = 6
        Me.chkScheduleUseBreaks.Text = "Use Breaks in Teacher Schedule"
        UltraToolTipInfo96.ToolTipTextFormatted = "Tick the box to include a column to enter<br/>a break period time allocated to a t" & _
            "eacher<br/>for a specific activity."
        UltraToolTipInfo96.ToolTipTitle = "Use Allocated Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkScheduleUseBreaks, UltraToolTipInfo96)
        '
        'chkUseResourceLocation
        '
        Me.chkUseResourceLocation.Location = New System.Drawing.Point(23, 322)
        Me.chkUseResourceLocation.Name = "chkUseResourceLocation"
        Me.chkUseResourceLocation.Size = New System.Drawing.Size(166, 20)
        Me.chkUseResourceLocation.TabIndex = 13
        Me.chkUseResourceLocation.Text = "Use Instrument Locations"
        UltraToolTipInfo93.ToolTipTextFormatted = "Tick the box if you want to<br/>use instrument locations.<br/>To switch off instrum" & _
            "ent<br/>locations, un-tick the box.<br/>"
        UltraToolTipInfo93.ToolTipTitle = "Use Instrument Locations"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseResourceLocation, UltraToolTipInfo93)
        '
        'chkUseProvisionMaxSessions
        '
        Me.chkUseProvisionMaxSessions.Location = New System.Drawing.Point(230, 319)
        Me.chkUseProvisionMaxSessions.Name = "chkUseProvisionMaxSessions"
        Me.chkUseProvisionMaxSessions.Size = New System.Drawing.Size(256, 20)
        Me.chkUseProvisionMaxSessions.TabIndex = 30
        Me.chkUseProvisionMaxSessions.Text = "Allow Maximum Provision Session Setting"
        UltraToolTipInfo89.ToolTipTitle = "Allow Maximum Provision Session Setting"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseProvisionMaxSessions, UltraToolTipInfo89)
        '
        'chkUseArea
        '
        Me.chkUseArea.Location = New System.Drawing.Point(23, 117)
        Me.chkUseArea.Name = "chkUseArea"
        Me.chkUseArea.Size = New System.Drawing.Size(92, 20)
        Me.chkUseArea.TabIndex = 5
        Me.chkUseArea.Text = "Use Areas"
        UltraToolTipInfo88.ToolTipTextFormatted = "Tick the box to use Areas. <br/>Un-tick the box to switch <br/>off Areas."
        UltraToolTipInfo88.ToolTipTitle = "Use Areas"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseArea, UltraToolTipInfo88)
        '
        'txtAllocHoursText
        '
        Me.txtAllocHoursText.Location = New System.Drawing.Point(352, 93)
        Me.txtAllocHoursText.Name = "txtAllocHoursText"
        Me.txtAllocHoursText.Size = New System.Drawing.Size(188, 21)
        Me.txtAllocHoursText.TabIndex = 22
        UltraToolTipInfo87.ToolTipTextFormatted = "Type a different name for<br/> 'Allocated Hours' if you like."
        UltraToolTipInfo87.ToolTipTitle = "Allocated Hours Text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAllocHoursText, UltraToolTipInfo87)
        '
        'chkUseSector
        '
        Me.chkUseSector.Location = New System.Drawing.Point(23, 400)
        Me.chkUseSector.Name = "chkUseSector"
        Me.chkUseSector.Size = New System.Drawing.Size(92, 20)
        Me.chkUseSector.TabIndex = 16
        Me.chkUseSector.Text = "Use Sectors"
        UltraToolTipInfo94.ToolTipTextFormatted = "Tick the box to use <br/>Sectors. Un-tick the <br/>box to switch off Sectors."
        UltraToolTipInfo94.ToolTipTitle = "Use Sectors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseSector, UltraToolTipInfo94)
        '
        'lblUseAllocHours
        '
        Appearance58.TextHAlignAsString = "Left"
        Me.lblUseAllocHours.Appearance = Appearance58
        Me.lblUseAllocHours.Location = New System.Drawing.Point(230, 96)
        Me.lblUseAllocHours.Name = "lblUseAllocHours"
        Me.lblUseAllocHours.Size = New System.Drawing.Size(116, 23)
        Me.lblUseAllocHours.TabIndex = 55
        Me.lblUseAllocHours.Text = "Allocated Hours Text"
        UltraToolTipInfo106.ToolTipTextFormatted = "Type a different name for<br/> 'Allocated Hours' if you like."
        UltraToolTipInfo106.ToolTipTitle = "Allocated Hours Text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblUseAllocHours, UltraToolTipInfo106)
        '
        'chkUseFaculty
        '
        Me.chkUseFaculty.Location = New System.Drawing.Point(23, 244)
        Me.chkUseFaculty.Name = "chkUseFaculty"
        Me.chkUseFaculty.Size = New System.Drawing.Size(92, 20)
        Me.chkUseFaculty.TabIndex = 10
        Me.chkUseFaculty.Text = "Use Faculties"
        UltraToolTipInfo108.ToolTipTextFormatted = "Tick the box to use Faculties. <br/>Un-tick the box to switch <br/>off Faculties."
        UltraToolTipInfo108.ToolTipTitle = "Use Faculties"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseFaculty, UltraToolTipInfo108)
        '
        'chkUseAllocHours
        '
        Me.chkUseAllocHours.BackColor = System.Drawing.Color.Transparent
        Me.chkUseAllocHours.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseAllocHours.Location = New System.Drawing.Point(23, 97)
        Me.chkUseAllocHours.Name = "chkUseAllocHours"
        Me.chkUseAllocHours.Size = New System.Drawing.Size(134, 14)
        Me.chkUseAllocHours.TabIndex = 4
        Me.chkUseAllocHours.Text = "Use Allocated Hours"
        UltraToolTipInfo109.ToolTipTextFormatted = "Tick the box to use Allocated <br/>Hours. Un-tick the box to <br/>switch off Alloca" & _
            "ted Hours."
        UltraToolTipInfo109.ToolTipTitle = "Use Allocated Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseAllocHours, UltraToolTipInfo109)
        '
        'chkUseFunding
        '
        Me.chkUseFunding.Location = New System.Drawing.Point(23, 166)
        Me.chkUseFunding.Name = "chkUseFunding"
        Me.chkUseFunding.Size = New System.Drawing.Size(146, 20)
        Me.chkUseFunding.TabIndex = 7
        Me.chkUseFunding.Text = "Use Charge Categories"
        UltraToolTipInfo110.ToolTipTextFormatted = "Tick the box to use Charge <br/>Categories. Un-tick the box <br/>to switch off Char" & _
            "ge Categories."
        UltraToolTipInfo110.ToolTipTitle = "Use Charge Categories"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseFunding, UltraToolTipInfo110)
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(196, 77)
        '
        'tcExternalDatabse
        '
        Me.tcExternalDatabse.Controls.Add(Me.UltraTabSharedControlsPage3)
        Me.tcExternalDatabse.Location = New System.Drawing.Point(0, 0)
        Me.tcExternalDatabse.Name = "tcExternalDatabse"
        Me.tcExternalDatabse.SharedControlsPage = Me.UltraTabSharedControlsPage3
        Me.tcExternalDatabse.Size = New System.Drawing.Size(200, 100)
        Me.tcExternalDatabse.TabIndex = 0
        '
        'UltraTabSharedControlsPage3
        '
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(1, 20)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(196, 77)
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(196, 77)
        '
        'gbxExternalPupilDatabase
        '
        Me.gbxExternalPupilDatabase.BackColor = System.Drawing.Color.Transparent
        Me.gbxExternalPupilDatabase.Location = New System.Drawing.Point(0, 0)
        Me.gbxExternalPupilDatabase.Name = "gbxExternalPupilDatabase"
        Me.gbxExternalPupilDatabase.Size = New System.Drawing.Size(200, 100)
        Me.InboxControlStyler1.SetStyleSettings(Me.gbxExternalPupilDatabase, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.gbxExternalPupilDatabase.TabIndex = 0
        Me.gbxExternalPupilDatabase.TabStop = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkPupilDOBRequired)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.Size = New System.Drawing.Size(150, 100)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.TabIndex = 0
        '
        'chkPupilDOBRequired
        '
        Me.chkPupilDOBRequired.Location = New System.Drawing.Point(13, 9)
        Me.chkPupilDOBRequired.Name = "chkPupilDOBRequired"
        Me.chkPupilDOBRequired.Size = New System.Drawing.Size(234, 20)
        Me.chkPupilDOBRequired.TabIndex = 50
        Me.chkPupilDOBRequired.Text = "DOB Required for pupil lookup"
        UltraToolTipInfo79.ToolTipText = "Tick the box if you want to connect to an External Pupil Database.  Un-tick the " & _
            "box to disconnect."
        UltraToolTipInfo79.ToolTipTitle = "External Pupil Database"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkPupilDOBRequired, UltraToolTipInfo79)
        '
        'tcEP
        '
        Me.tcEP.Location = New System.Drawing.Point(0, 0)
        Me.tcEP.Name = "tcEP"
        Me.tcEP.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcEP.Size = New System.Drawing.Size(200, 100)
        Me.tcEP.TabIndex = 0
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(196, 77)
        '
        'UltraTabSharedControlsPage4
        '
        Me.UltraTabSharedControlsPage4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage4.Name = "UltraTabSharedControlsPage4"
        Me.UltraTabSharedControlsPage4.Size = New System.Drawing.Size(972, 495)
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage4)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl6)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl7)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl8)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl9)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl10)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl11)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl12)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl13)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl14)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl15)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl16)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl17)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl18)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage4
        Me.UltraTabControl1.Size = New System.Drawing.Size(976, 521)
        Me.UltraTabControl1.TabIndex = 113
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Live Parent"
        UltraTab6.TabPage = Me.UltraTabPageControl14
        UltraTab6.Text = "Live Teacher"
        UltraTab9.TabPage = Me.UltraTabPageControl2
        UltraTab9.Text = "Images"
        UltraTab12.TabPage = Me.UltraTabPageControl6
        UltraTab12.Text = "URLs"
        UltraTab13.TabPage = Me.UltraTabPageControl7
        UltraTab13.Text = "Title"
        UltraTab7.TabPage = Me.UltraTabPageControl16
        UltraTab7.Text = "Welcome"
        UltraTab8.TabPage = Me.UltraTabPageControl9
        UltraTab8.Text = "Register"
        UltraTab15.TabPage = Me.UltraTabPageControl8
        UltraTab15.Text = "Intro"
        UltraTab16.TabPage = Me.UltraTabPageControl12
        UltraTab16.Text = "Tuition/Membership"
        UltraTab17.TabPage = Me.UltraTabPageControl15
        UltraTab17.Text = "Pupil"
        UltraTab18.TabPage = Me.UltraTabPageControl13
        UltraTab18.Text = "Parent"
        UltraTab10.TabPage = Me.UltraTabPageControl10
        UltraTab10.Text = "Privacy"
        UltraTab2.TabPage = Me.UltraTabPageControl11
        UltraTab2.Text = "Payment"
        UltraTab3.TabPage = Me.UltraTabPageControl18
        UltraTab3.Text = "Checkout"
        UltraTab5.TabPage = Me.UltraTabPageControl17
        UltraTab5.Text = "Venue"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab6, UltraTab9, UltraTab12, UltraTab13, UltraTab7, UltraTab8, UltraTab15, UltraTab16, UltraTab17, UltraTab18, UltraTab10, UltraTab2, UltraTab3, UltraTab5})
        '
        'frmParameterPortal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(976, 710)
        Me.Name = "frmParameterPortal"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Portal Parameters"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.UltraGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox7.ResumeLayout(False)
        CType(Me.chkShowOutstandingInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox6.ResumeLayout(False)
        CType(Me.chkIncludeBusinessEmailOnEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeBusinessAddressOnEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeBusinessTelNoOnEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox5.ResumeLayout(False)
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox4.ResumeLayout(False)
        CType(Me.chkDDMandatory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOfferDD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        CType(Me.chkRequestPupilSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOfferAdultTuition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRequestDisability, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisplaySENTickbox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRequestEthnicity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRequestEmergencyContactNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMaxAge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRequestLAC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMinAge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRequestFSM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRequestSEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowParent2Details, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.chkConvertToProperCase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRequestAssessmentInformation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrivacyCheckedByDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisplayTown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowMonetaryValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRequestConsentInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.chkShowStartNextHalfTerm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowStartASAP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowStartNextTerm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl14.ResumeLayout(False)
        CType(Me.gbxReportMaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxReportMaster.ResumeLayout(False)
        CType(Me.chkShowAssessmentOnManagersReports, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeAdultPupils, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPupilReportsRequireAuthorisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxLiveTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxLiveTeacher.ResumeLayout(False)
        CType(Me.chkCanAddPupilsFromWaitingList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowPaidIndicator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSyncPupilContactDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSyncMedAndDiet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCanChangeSessionDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCanAddPupils, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl7.ResumeLayout(False)
        Me.UltraTabPageControl16.ResumeLayout(False)
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.UltraTabPageControl12.ResumeLayout(False)
        Me.UltraTabPageControl15.ResumeLayout(False)
        Me.UltraTabPageControl13.ResumeLayout(False)
        Me.UltraTabPageControl10.ResumeLayout(False)
        Me.UltraTabPageControl11.ResumeLayout(False)
        Me.UltraTabPageControl18.ResumeLayout(False)
        Me.UltraTabPageControl17.ResumeLayout(False)
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcMain.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.gbxPupilLessons.ResumeLayout(False)
        CType(Me.chkGroupDurationPerPupil, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPupilConcentDates.ResumeLayout(False)
        Me.gbxPupilConcentDates.PerformLayout()
        CType(Me.txtConsentDate1Dsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConsentDate4Dsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConsentDate3Dsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConsentDate2Dsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.chkUseProvisionPupilCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseComplexProvisions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseInstruments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseSubsidies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseRemissions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseSubjects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseActivityGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseSponsors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseSubscriptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseActivityClassifications, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseCoachRoutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseTeacherContracts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUsePayscales, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseGenres, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseEthnicGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseApplications, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseWaitingList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShuffleForwardSkippedBiweekly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseScheduleStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAcademicYearStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowDuplicatePupilTuition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScheduleUseTravelMileage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScheduleUseTravel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScheduleUseBreaks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseResourceLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseProvisionMaxSessions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAllocHoursText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseSector, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseFaculty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseAllocHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseFunding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcExternalDatabse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcExternalDatabse.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.chkPupilDOBRequired, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcEP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
