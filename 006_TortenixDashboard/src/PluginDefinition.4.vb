' Shapes an already bound Infragistics grid for one of the plugin's maintenance lists, using the
' function key the host passes through the plugin interface to pick what to do. Each branch hides
' key and archive columns, sets header captions and pixel widths, and sometimes changes the band
' view style, resets layout-wide overrides, or adds a colour editor, a custom sort comparer or a
' value list. A few branches read shared state: the configured login method, parameter flags held
' per connection key, and the running product ID. Bind the grid before calling, because nearly
' every branch reads columns of band 0 directly by key or by position.
Option Explicit On
Option Strict Off

Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.CoreFunctions
Imports System.Windows.Forms
Imports Tortenix.Manager.DataProxy
Imports Tortenix.Manager.DataObject
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports Tortenix.DataObject
Imports Infragistics.Win.UltraWinGrid

Partial Public Class PluginDefinition
    Implements CoreV4.IPluginDefinitionInterface

#Region "Lines"

    ''' <summary>
    ''' Returns True when FunctionKey matches a branch and every setting in that branch is applied.
    ''' Returns False when the key is not recognised or when any step throws. SubFunctionKey has no
    ''' part in choosing a branch; it only appears in the error text. Column lookups by key or by
    ''' position are not guarded. So a key the bound data does not expose, or a band 0 with too few
    ''' columns, raises an exception, and the Catch turns it into a ShowErrorMessage call and a
    ''' False result.
    ''' </summary>
    Public Function DisplayLines(ByVal FunctionKey As String, ByVal SubFunctionKey As String, dgList As Infragistics.Win.UltraWinGrid.UltraGrid) As Boolean Implements CoreV4.IPluginDefinitionInterface.DisplayLines
        ' One handler covers the whole method. If a branch fails part-way, the captions, widths
        ' and hidden flags it already set on dgList stay in place. Nothing is rolled back before
        ' False is returned, so the grid can be left partly configured.
        Try
            ' Multi-column header sorting is turned on before the key is checked. It therefore
            ' applies on every call, including calls whose key reaches Case Else and returns
            ' False. A few branches set it again, which leaves it unchanged.
            dgList.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

            ' FunctionKey is compared with the literal list names below. Only the first matching
            ' Case runs, and a key that matches none reaches Case Else. To support a new list, add
            ' a Case here. Without one, the caller gets False even though nothing failed.
            Select Case FunctionKey
                Case "Users"
                    ' The user list is laid out according to the configured login method. All
                    ' three methods give title, first name and last name the same captions and
                    ' widths, but each shows a different login identifier column. A LoginMethod
                    ' value outside these three matches no inner Case: no column is touched, yet
                    ' the method still returns True.
                    Select Case curConfiguration.LoginMethod
                        Case UserLoginMethod.LoginViaTORTENIXLoginToken
                            ' Token login mode looks up its columns by name, except the first
                            ' column, which is hidden by position. This branch keeps working if
                            ' the source reorders its properties, as long as DomainLoginID,
                            ' UserEmailAddress, Title, FirstName, LastName and Archive all exist.
                            ' DomainLoginID is explicitly made visible so the domain login shows
                            ' next to the email address.
                            dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                            dgList.DisplayLayout.Bands(0).Columns("DomainLoginID").Hidden = False
                            dgList.DisplayLayout.Bands(0).Columns("UserEmailAddress").Width = 200
                            dgList.DisplayLayout.Bands(0).Columns("UserEmailAddress").Header.Caption = "Email Address"
                            dgList.DisplayLayout.Bands(0).Columns("Title").Width = 70
                            dgList.DisplayLayout.Bands(0).Columns("Title").Header.Caption = "Title"
                            dgList.DisplayLayout.Bands(0).Columns("FirstName").Header.Caption = "First Name"
                            dgList.DisplayLayout.Bands(0).Columns("FirstName").Width = 200
                            dgList.DisplayLayout.Bands(0).Columns("LastName").Header.Caption = "Last Name"
                            dgList.DisplayLayout.Bands(0).Columns("LastName").Width = 200
                            dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True
                        Case UserLoginMethod.LoginViaEmailPassword
                            ' Email/password mode depends on column positions 0 to 6. Position 1
                            ' becomes the visible login name at 150 pixels and position 2 is
                            ' hidden. Positions 3 to 6 get the email, title, first name and last
                            ' name captions and widths. If the bound data reorders its properties,
                            ' these captions silently move onto other columns, so the source order
                            ' and this code have to change together.
                            dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                            dgList.DisplayLayout.Bands(0).Columns(1).Width = 150
                            dgList.DisplayLayout.Bands(0).Columns(1).Hidden = False
                            dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Login Name"
                            dgList.DisplayLayout.Bands(0).Columns(2).Hidden = True
                            dgList.DisplayLayout.Bands(0).Columns(3).Width = 200
                            dgList.DisplayLayout.Bands(0).Columns(3).Header.Caption = "Email Address"
                            dgList.DisplayLayout.Bands(0).Columns(4).Header.Caption = "Title"
                            dgList.DisplayLayout.Bands(0).Columns(4).Width = 70
                            dgList.DisplayLayout.Bands(0).Columns(5).Header.Caption = "First Name"
                            dgList.DisplayLayout.Bands(0).Columns(5).Width = 200
                            dgList.DisplayLayout.Bands(0).Columns(6).Header.Caption = "Last Name"
                            dgList.DisplayLayout.Bands(0).Columns(6).Width = 200
                            dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True
                        Case UserLoginMethod.LoginViaPasswordOnly
                            ' Password-only mode matches email/password mode except for position
                            ' 2. Here it stays visible, 150 pixels wide, under the caption Windows
                            ' Login, so two login identifiers are shown side by side.
                            dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                            dgList.DisplayLayout.Bands(0).Columns(1).Hidden = False
                            dgList.DisplayLayout.Bands(0).Columns(1).Width = 150
                            dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Login Name"
                            dgList.DisplayLayout.Bands(0).Columns(2).Hidden = False
                            dgList.DisplayLayout.Bands(0).Columns(2).Width = 150
                            dgList.DisplayLayout.Bands(0).Columns(2).Header.Caption = "Windows Login"
                            dgList.DisplayLayout.Bands(0).Columns(3).Width = 200
                            dgList.DisplayLayout.Bands(0).Columns(3).Header.Caption = "Email Address"
                            dgList.DisplayLayout.Bands(0).Columns(4).Header.Caption = "Title"
                            dgList.DisplayLayout.Bands(0).Columns(4).Width = 70
                            dgList.DisplayLayout.Bands(0).Columns(5).Header.Caption = "First Name"
                            dgList.DisplayLayout.Bands(0).Columns(5).Width = 200
                            dgList.DisplayLayout.Bands(0).Columns(6).Header.Caption = "Last Name"
                            dgList.DisplayLayout.Bands(0).Columns(6).Width = 200
                            dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True
                    End Select

                Case "UserGroups"
                    ' The user group list sets no captions or widths. It only hides the first
                    ' column by position and the Archive column by key, so every other column
                    ' keeps the grid's default header and width.
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ActivityGroup"
                    ' This branch reaches its ID column by key, not by position. Branches like it
                    ' throw an exception (caught below, returning False) if the bound data names
                    ' its identifier column differently. Branches that hide position 0 instead
                    ' hide whatever column comes first.
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ActivityGroupDsc").Width = 200
                    ' The classification description column follows the UseActivityClassifications
                    ' flag in the parameter record for the current connection key: shown when the
                    ' flag is set, hidden when it is not. The caption is set after the If whatever
                    ' the flag is, so the header is correct whenever the column is visible.
                    If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseActivityClassifications Then
                        dgList.DisplayLayout.Bands(0).Columns("ActivityClassificationDsc").Hidden = False
                    Else
                        dgList.DisplayLayout.Bands(0).Columns("ActivityClassificationDsc").Hidden = True
                    End If
                    dgList.DisplayLayout.Bands(0).Columns("ActivityClassificationDsc").Header.Caption = "Activity Classification"
                    ' ContractType and the raw ActivityType column are hidden. ActivityTypeDsc,
                    ' captioned Activity Type, is left as the visible type column next to the 200
                    ' pixel group description.
                    dgList.DisplayLayout.Bands(0).Columns("ContractType").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ActivityGroupDsc").Header.Caption = "Activity Group Description"
                    dgList.DisplayLayout.Bands(0).Columns("ActivityTypeDsc").Header.Caption = "Activity Type"
                    dgList.DisplayLayout.Bands(0).Columns("ActivityGroupDsc").Hidden = False
                    dgList.DisplayLayout.Bands(0).Columns("ActivityType").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ProductGroup"
                    ' Product groups and products follow the same short pattern. ID and Archive
                    ' are hidden by key and only the description column gets a caption. All other
                    ' columns keep the grid's defaults.
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ProductGroupDsc").Header.Caption = "Product Group"

                Case "Products"
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ProductDsc").Header.Caption = "Products"

                Case "Activity"
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ActivityDsc").Width = 200
                    dgList.DisplayLayout.Bands(0).Columns("ActivityGroup").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ActivityGroupDsc").Width = 200
                    dgList.DisplayLayout.Bands(0).Columns("ActivityDsc").Header.Caption = "Activity Description"
                    ' Group descriptions appear only when the connection's parameters enable
                    ' activity groups. The 200 pixel width and the Activity Group caption are set
                    ' whether or not the flag is on, so they take effect as soon as the flag
                    ' brings the column back.
                    If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseActivityGroups Then
                        dgList.DisplayLayout.Bands(0).Columns("ActivityGroupDsc").Hidden = False
                    Else
                        dgList.DisplayLayout.Bands(0).Columns("ActivityGroupDsc").Hidden = True
                    End If
                    dgList.DisplayLayout.Bands(0).Columns("ActivityGroupDsc").Header.Caption = "Activity Group"
                    dgList.DisplayLayout.Bands(0).Columns("ActivityTypeDsc").Header.Caption = "Activity Type"
                    ' The raw ActivityType and LedgerCodeID columns are hidden along with Archive.
                    ' The activity description, the type description and, when enabled, the group
                    ' description remain as the visible text columns.
                    dgList.DisplayLayout.Bands(0).Columns("ActivityType").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("LedgerCodeID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ActivityClassification"
                    ' Setting ViewStyleBand to Vertical changes how the layout arranges its bands.
                    ' Many branches below set it, and no branch sets it back. Once any of them
                    ' runs, the style stays on dgList for later calls with other keys on the same
                    ' grid.
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' Column 1 is made visible and captioned by position. This list therefore
                    ' needs the bound data to put the description second, right after the hidden
                    ' first column.
                    dgList.DisplayLayout.Bands(0).Columns(1).Hidden = False
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Activity Classification Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ActivityRate"
                    ' Charge columns are found partly by position. Positions 0 and 2 are hidden,
                    ' position 1 becomes the 200 pixel Charge Description, and position 7 is
                    ' captioned Charge Type, so the bound data must supply at least eight columns
                    ' in that order. PupilDuration, LessonType, CreditBased, LedgerCodeID and
                    ' Archive are hidden by key, wherever they sit.
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Width = 200
                    dgList.DisplayLayout.Bands(0).Columns(2).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("PupilDuration").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Charge Description"
                    dgList.DisplayLayout.Bands(0).Columns(7).Header.Caption = "Charge Type"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("LessonType").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("CreditBased").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("LedgerCodeID").Hidden = True

                Case "AllocHour"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' The header text is built at run time. FunctionName receives the
                    ' {AllocHoursText} token and its result is joined with Plan Name. For example,
                    ' a result of Hours gives the caption Hours Plan Name. Changing the token
                    ' changes the caption for every product that uses this list.
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = FunctionName("{AllocHoursText}") & " Plan Name"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Area"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True

                    ' The same column 1 is captioned Ward Description when the running product is
                    ' CARE, and Area Description for every other product ID. The product check
                    ' runs on each call, so the caption always matches the product currently
                    ' running.
                    Select Case CoreV4.Common.Product.ProductID
                        Case TortenixProductID.CARE
                            dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Ward Description"
                        Case Else
                            dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Area Description"
                    End Select

                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Ward"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' The ward list always uses the Ward Description caption. It does not repeat
                    ' the product check used by the area list.
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Ward Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Committee"
                    ' From here, most reference lists follow one template: vertical band style,
                    ' first column hidden by position, column 1 captioned, and Archive hidden by
                    ' key. The template needs the bound data to put the column to hide first and
                    ' the descriptive column second. If a list's data orders its properties
                    ' differently, the wrong column is hidden and the wrong header renamed.
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Committee Name"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "CommitteeMemberType"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Committee Member Type Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Decision"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Decision"
                    ' Decision and forward planning text gets a 400 pixel column. Most other
                    ' single-description lists set no width and keep the grid's default.
                    dgList.DisplayLayout.Bands(0).Columns(1).Width = 400
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ForwardPlanning"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Forward Planning"
                    dgList.DisplayLayout.Bands(0).Columns(1).Width = 400
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "JobRole"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Job Role"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "BusinessType"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Business Type Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Governor"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' In the governor list, column 1 is captioned Title and the GovernorName and
                    ' FullName columns are hidden by key. The remaining columns supplied by the
                    ' bound data show under their default headers.
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Title"
                    dgList.DisplayLayout.Bands(0).Columns("GovernorName").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("FullName").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "GovType"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Governor Type Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "GovPosition"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Governor Position Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "GovDisclosureDocType"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' Governor-related lookups (types, positions, disclosure document types,
                    ' finish reasons) each differ from the template only in their caption text.
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Disclosure Document Type"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "GovFinishReason"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Governor Finish Reason Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "OfstedGrade"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' The grade lookup, like the classification, discipline and comment category
                    ' lookups after it, uses the standard template. Only its column 1 caption
                    ' differs.
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Ofsted Grade Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ContactClassification"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "ContactClassification Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ReportDiscipline"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Discipline Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ReportCommentCategory"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Comment Category Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ReportComment"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' Report comments hide positions 0 and 1. Position 2 is captioned Category at
                    ' 200 pixels and position 3 Comment. The bound data therefore needs at least
                    ' four columns, with the category text third and the comment text fourth.
                    dgList.DisplayLayout.Bands(0).Columns(1).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(2).Header.Caption = "Category"
                    dgList.DisplayLayout.Bands(0).Columns(2).Width = 200
                    dgList.DisplayLayout.Bands(0).Columns(3).Header.Caption = "Comment"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ReportLevel"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Level Description"
                    ' Position 3 gets the Color column style, so its cells are shown and edited
                    ' with the grid's colour editor instead of as plain values. Moving that
                    ' property in the bound data moves the colour editor to another column.
                    dgList.DisplayLayout.Bands(0).Columns(3).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Color
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ReportTechnique"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Technique Description"
                    ' The technique description is widened to 250 pixels, between the default
                    ' width and the 400 pixels used for decisions.
                    dgList.DisplayLayout.Bands(0).Columns(1).Width = 250
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ReportTechniqueCategory"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Technique Category Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "BillingType"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "BillingType Description"
                    ' Billing types also hide positions 2 and 3. This leaves the description in
                    ' position 1 and any columns after position 3 other than Archive.
                    dgList.DisplayLayout.Bands(0).Columns(2).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(3).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Assessment"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' Assessment codes, calendars, cash entries and coach routes each use the
                    ' single-description template and differ only in their caption.
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Assessment Code Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Calendar"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Calendar Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Cash"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Cash Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "CoachRoute"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Coach Route"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ContactList"
                    ' The contact list skips the vertical band style and finds ID, Archive and
                    ' ContactListName by key. It does not depend on column order.
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ContactListName").Header.Caption = "Contact List Name"

                Case "Course"
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True
                    ' Besides ID and Archive, the course list hides AutoDiariseDefault. Only
                    ' CourseDsc receives a caption; other course columns keep their default
                    ' headers.
                    dgList.DisplayLayout.Bands(0).Columns("AutoDiariseDefault").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("CourseDsc").Header.Caption = "Course Description"

                Case "ContractRate"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' Contract rates, expenses, leave reasons and loans each use the template,
                    ' with a different caption on column 1.
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Contract Rate Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Employee"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    ' The employee list hides the separate Title, FirstName and LastName columns
                    ' by key and sets no captions. Whatever other columns the bound employee data
                    ' supplies keep their default headers and widths.
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Title").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("FirstName").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("LastName").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Expense"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Expense Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "LeaveReason"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Leave Reason"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "LedgerCode"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    ' Ledger codes show the short code and the full description, both captioned by
                    ' key. ExternalSyncCode is hidden with ID and Archive.
                    dgList.DisplayLayout.Bands(0).Columns("LedgerCodeShortDsc").Header.Caption = "Ledger Code"
                    dgList.DisplayLayout.Bands(0).Columns("LedgerCodeDsc").Header.Caption = "Ledger Code Description"
                    dgList.DisplayLayout.Bands(0).Columns("ExternalSyncCode").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Loan"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Loan Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "NTC"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' The NTC list keeps only the contact name, captioned Name, and the first
                    ' address line visible from its contact fields. The split name parts, the
                    ' second address line, town, county and post code are hidden by key.
                    dgList.DisplayLayout.Bands(0).Columns("ContactName").Header.Caption = "Name"
                    dgList.DisplayLayout.Bands(0).Columns("ContactFirstName").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ContactLastName").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Header.Caption = "Address Line 1"
                    dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Town").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("County").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("PostCode").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "NTD"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' NTD makes the same column choices as NTC, column for column. To keep the two
                    ' lists alike, edit both branches together.
                    dgList.DisplayLayout.Bands(0).Columns("ContactName").Header.Caption = "Name"
                    dgList.DisplayLayout.Bands(0).Columns("ContactFirstName").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ContactLastName").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Header.Caption = "Address Line 1"
                    dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Town").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("County").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("PostCode").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Share"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' Shares and assets use the single-description template and differ only in
                    ' their caption.
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Share Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Asset"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Asset Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Creditor"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Creditor Description"
                    ' Creditors show the contact name as Name, the first address line as Address,
                    ' town, post code and telephone number. The split name parts, ContactTitle and
                    ' county are hidden by key, and column 1 is captioned Creditor Description by
                    ' position.
                    dgList.DisplayLayout.Bands(0).Columns("ContactName").Header.Caption = "Name"
                    dgList.DisplayLayout.Bands(0).Columns("ContactFirstName").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ContactLastName").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ContactTitle").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Header.Caption = "Address"
                    dgList.DisplayLayout.Bands(0).Columns("Town").Header.Caption = "Town"
                    dgList.DisplayLayout.Bands(0).Columns("County").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("PostCode").Header.Caption = "PostCode"
                    dgList.DisplayLayout.Bands(0).Columns("TelNo").Header.Caption = "Telephone No"

                Case "Bank"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' For banks, the ContactName column holds the bank's own name, so it is
                    ' captioned Bank Name. Account name, account number and telephone columns are
                    ' captioned by key.
                    dgList.DisplayLayout.Bands(0).Columns("ContactName").Header.Caption = "Bank Name"
                    dgList.DisplayLayout.Bands(0).Columns("BankAccName").Header.Caption = "Bank Account Name"
                    dgList.DisplayLayout.Bands(0).Columns("BankAcc").Header.Caption = "Bank Account Number"
                    dgList.DisplayLayout.Bands(0).Columns("TelNo").Header.Caption = "Telephone Number"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "InvoiceSet"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' Invoice sets show the short code as Invoice Set and the longer text as
                    ' Description. The Position column is hidden along with Archive.
                    dgList.DisplayLayout.Bands(0).Columns("InvoiceSetShortDsc").Header.Caption = "Invoice Set"
                    dgList.DisplayLayout.Bands(0).Columns("InvoiceSetDsc").Header.Caption = "Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Position").Hidden = True

                Case "TaskResult"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Task Result"
                    dgList.DisplayLayout.Bands(0).Columns(1).Width = 200
                    ' As in the report level list, a column gets the colour editor style, here at
                    ' position 2. The task result text in position 1 is widened to 200 pixels.
                    dgList.DisplayLayout.Bands(0).Columns(2).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Color
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ProvisionType"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Provision Type Description"
                    ' Provision types hide positions 0 and 2 to 5, so the bound data needs at
                    ' least six columns. Column 1 is left as the visible description.
                    dgList.DisplayLayout.Bands(0).Columns(2).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(3).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(4).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(5).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "EthnicGroup"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' Ethnic groups, exam boards, faculties and genres each use the template,
                    ' differing only in caption.
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Ethnic Group Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ExamBoard"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Exam Board Name"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Faculty"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Faculty Name"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Funding"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' The funding list's description column is captioned Charge Category
                    ' Description rather than a caption built from the key name.
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Charge Category Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Genre"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Genre Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Group"
                    ' Group, and several person and organisation lists, reset layout-wide Override
                    ' settings to their defaults before touching columns: column sizing, cell and
                    ' header text alignment, header border style, and the maximum number of
                    ' selected cells. These apply to the whole layout and stay on dgList for later
                    ' calls. The Group branch also repeats the multi-column sort set at the top.
                    dgList.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
                    dgList.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
                    dgList.DisplayLayout.Override.BorderStyleHeader = Infragistics.Win.UIElementBorderStyle.Default
                    dgList.DisplayLayout.Override.ResetMaxSelectedCells()

                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Name").Hidden = False
                    dgList.DisplayLayout.Bands(0).Columns("Name").Width = 350
                    dgList.DisplayLayout.Bands(0).Columns("Name").Header.Caption = "Group Name"
                    ' AreaDsc and DepartmentDsc get their captions and widths while hidden. The
                    ' two single-line checks after this block then unhide them when the
                    ' connection's parameters enable areas or departments. Keep this order: if the
                    ' checks moved above these lines, the unconditional Hidden = True would
                    ' overwrite the flag's effect.
                    dgList.DisplayLayout.Bands(0).Columns("AreaDsc").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("AreaDsc").Header.Caption = "Area"
                    dgList.DisplayLayout.Bands(0).Columns("AreaDsc").Width = 150
                    dgList.DisplayLayout.Bands(0).Columns("DepartmentDsc").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("DepartmentDsc").Header.Caption = "Department"
                    dgList.DisplayLayout.Bands(0).Columns("LedgerCodeID").Hidden = True

                    ' Each If reads its flag from the connection's parameter record. A flag that
                    ' is off leaves the column hidden by the earlier line.
                    If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseArea Then dgList.DisplayLayout.Bands(0).Columns("AreaDsc").Hidden = False
                    If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseDepartment Then dgList.DisplayLayout.Bands(0).Columns("DepartmentDsc").Hidden = False
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Subscription"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Subscription Description"
                    ' Subscriptions hide positions 2 and 3 besides the first column and Archive.
                    dgList.DisplayLayout.Bands(0).Columns(2).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(3).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Experience"
                    ' The experience list only hides ExperienceID. Every other column keeps its
                    ' default visibility, caption and width.
                    dgList.DisplayLayout.Bands(0).Columns("ExperienceID").Hidden = True

                Case "Centre"
                    ' Centre applies the same layout-wide Override resets as Group, but does not
                    ' set the header click action again; the one from the top of the method still
                    ' applies.
                    dgList.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
                    dgList.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.BorderStyleHeader = Infragistics.Win.UIElementBorderStyle.Default
                    dgList.DisplayLayout.Override.ResetMaxSelectedCells()

                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' Centre's Name column is shown at 200 pixels. Its address, town, county, post
                    ' code and telephone columns are captioned and sized by key, and AddressLine2
                    ' is hidden.
                    dgList.DisplayLayout.Bands(0).Columns("Name").Hidden = False
                    dgList.DisplayLayout.Bands(0).Columns("Name").Width = 200
                    dgList.DisplayLayout.Bands(0).Columns("Name").Header.Caption = "Name"
                    dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Header.Caption = "Address"
                    dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Width = 150
                    dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Town").Header.Caption = "Town"
                    dgList.DisplayLayout.Bands(0).Columns("County").Header.Caption = "County"
                    dgList.DisplayLayout.Bands(0).Columns("PostCode").Header.Caption = "Post Code"
                    dgList.DisplayLayout.Bands(0).Columns("PostCode").Width = 70
                    dgList.DisplayLayout.Bands(0).Columns("TelNo").Header.Caption = "Telephone Number"
                    dgList.DisplayLayout.Bands(0).Columns("TelNo").Width = 120
                    dgList.DisplayLayout.Bands(0).Columns("AreaDsc").Header.Caption = "Area"
                    dgList.DisplayLayout.Bands(0).Columns("DepartmentDsc").Header.Caption = "Department"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                    ' Centre sets area and department visibility in both branches of an If. The
                    ' result is the same as Group's hide-then-show order: each column is visible
                    ' exactly when its parameter flag is set.
                    If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseArea Then
                        dgList.DisplayLayout.Bands(0).Columns("AreaDsc").Hidden = False
                    Else
                        dgList.DisplayLayout.Bands(0).Columns("AreaDsc").Hidden = True
                    End If

                    If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseDepartment Then
                        dgList.DisplayLayout.Bands(0).Columns("DepartmentDsc").Hidden = False
                    Else
                        dgList.DisplayLayout.Bands(0).Columns("DepartmentDsc").Hidden = True
                    End If

                Case "RelationshipType"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' Relationship types show the description at 400 pixels, hide position 2, and
                    ' widen the Position column to 150 pixels.
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Relationship Type Description"
                    dgList.DisplayLayout.Bands(0).Columns(1).Width = 400
                    dgList.DisplayLayout.Bands(0).Columns(2).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Position").Width = 150

                Case "Repairer"
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    ' Repairer names come from the ContactName column, which is made visible,
                    ' captioned Repairer Name and set to 162 pixels.
                    dgList.DisplayLayout.Bands(0).Columns("ContactName").Hidden = False
                    dgList.DisplayLayout.Bands(0).Columns("ContactName").Header.Caption = "Repairer Name"
                    dgList.DisplayLayout.Bands(0).Columns("ContactName").Width = 162
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Resource"
                    ' Resource columns are configured only when a data source is attached, so the
                    ' key lookups below run only when there is bound data to supply those columns.
                    ' With no source, this branch changes nothing and the method still returns
                    ' True.
                    If dgList.DataSource IsNot Nothing Then
                        dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("ResourceTypeDsc").Width = 160
                        dgList.DisplayLayout.Bands(0).Columns("ResourceTypeDsc").Header.Caption = "Resource Type"
                        dgList.DisplayLayout.Bands(0).Columns("RefID").Header.Caption = "Reference"
                        dgList.DisplayLayout.Bands(0).Columns("SerialNo").Header.Caption = "Serial No"
                        dgList.DisplayLayout.Bands(0).Columns("ResourceStatus").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("Make").Header.Caption = "Make"
                        dgList.DisplayLayout.Bands(0).Columns("Model").Header.Caption = "Model"
                        dgList.DisplayLayout.Bands(0).Columns("ResourceType").Hidden = True
                        ' When resource locations are enabled in the connection's parameters, the
                        ' location description is captioned Location. Otherwise it is hidden. The
                        ' enabled branch does not set Hidden = False, so the column keeps whatever
                        ' visibility the grid already had.
                        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseResourceLocation Then
                            dgList.DisplayLayout.Bands(0).Columns("ResourceLocationDsc").Header.Caption = "Location"
                        Else
                            dgList.DisplayLayout.Bands(0).Columns("ResourceLocationDsc").Hidden = True
                        End If
                        ' The status text gets a wide 300 pixel column, while the raw
                        ' ResourceStatus, hire contact, hire pupil and disposal reason columns are
                        ' hidden.
                        dgList.DisplayLayout.Bands(0).Columns("ResourceStatusText").Width = 300
                        dgList.DisplayLayout.Bands(0).Columns("ResourceStatusText").Header.Caption = "Status"
                        dgList.DisplayLayout.Bands(0).Columns("HireContactName").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("SchoolPupilHirePupilName").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("DisposedOfReason").Hidden = True
                    End If

                Case "ResourceCategory"
                    ' Categories hide the raw ResourceCategoryType and show its description as
                    ' Category Type, next to the category name at 200 pixels.
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ResourceCategoryType").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ResourceCategoryDsc").Header.Caption = "Resource Category"
                    dgList.DisplayLayout.Bands(0).Columns("ResourceCategoryDsc").Width = 200
                    dgList.DisplayLayout.Bands(0).Columns("ResourceCategoryTypeDsc").Header.Caption = "Category Type"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ResourceGroup"
                    ' Resource groups show both the group name and the category description at 200
                    ' pixels each. The raw category and category type columns and LedgerCodeID are
                    ' hidden.
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ResourceCategoryType").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ResourceCategory").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ResourceGroupDsc").Header.Caption = "Resource Group Name"
                    dgList.DisplayLayout.Bands(0).Columns("ResourceGroupDsc").Width = 200
                    dgList.DisplayLayout.Bands(0).Columns("ResourceCategoryDsc").Header.Caption = "Resource Category"
                    dgList.DisplayLayout.Bands(0).Columns("ResourceCategoryDsc").Width = 200
                    dgList.DisplayLayout.Bands(0).Columns("ResourceCategoryTypeDsc").Header.Caption = "Category Type"
                    dgList.DisplayLayout.Bands(0).Columns("LedgerCodeID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ResourceLocation"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Resource Location"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "ResourceType"
                    ' Resource types take the same approach one level further: type, group and
                    ' category descriptions at 200 pixels each, with the raw group and category
                    ' type columns hidden.
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ResourceTypeDsc").Header.Caption = "Resource Type Name"
                    dgList.DisplayLayout.Bands(0).Columns("ResourceTypeDsc").Width = 200
                    dgList.DisplayLayout.Bands(0).Columns("ResourceGroupDsc").Header.Caption = "Resource Group"
                    dgList.DisplayLayout.Bands(0).Columns("ResourceGroupDsc").Width = 200
                    dgList.DisplayLayout.Bands(0).Columns("ResourceCategoryDsc").Header.Caption = "Resource Category"
                    dgList.DisplayLayout.Bands(0).Columns("ResourceCategoryDsc").Width = 200
                    dgList.DisplayLayout.Bands(0).Columns("ResourceGroup").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ResourceCategoryType").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ResourceCategoryTypeDsc").Header.Caption = "Category Type"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "PayScale"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' Pay scales and teacher contracts use the single-description template with
                    ' their own captions.
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Pay Scale Name"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "TeacherContract"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Teacher Contract Name"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "VATCode"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' VAT codes hide position 0 by index but caption the description and rate
                    ' columns by key, so only the first column depends on order.
                    dgList.DisplayLayout.Bands(0).Columns("VATCodeDsc").Header.Caption = "VAT Code Description"
                    dgList.DisplayLayout.Bands(0).Columns("VATRate").Header.Caption = "VAT Rate"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Parent"
                    ' The Override resets for parents run whether or not a data source is
                    ' attached. The column settings below run only when one is.
                    dgList.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
                    dgList.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.BorderStyleHeader = Infragistics.Win.UIElementBorderStyle.Default
                    dgList.DisplayLayout.Override.ResetMaxSelectedCells()

                    If dgList.DataSource IsNot Nothing Then
                        dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                        ' Each visible contact column is both explicitly unhidden and captioned.
                        ' The result therefore does not depend on what an earlier layout left
                        ' hidden. The combined ParentName column is hidden, and the split name and
                        ' address fields are shown in its place.
                        dgList.DisplayLayout.Bands(0).Columns("Title").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("Title").Width = 50
                        dgList.DisplayLayout.Bands(0).Columns("FirstName").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("LastName").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Width = 150
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("Town").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("County").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("PostCode").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("PostCode").Width = 70
                        dgList.DisplayLayout.Bands(0).Columns("FirstName").Header.Caption = "First Name"
                        dgList.DisplayLayout.Bands(0).Columns("LastName").Header.Caption = "Last Name"
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Header.Caption = "Address Line 1"
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Header.Caption = "Address Line 2"
                        dgList.DisplayLayout.Bands(0).Columns("Town").Header.Caption = "Town"
                        dgList.DisplayLayout.Bands(0).Columns("County").Header.Caption = "County"
                        dgList.DisplayLayout.Bands(0).Columns("PostCode").Header.Caption = "Post Code"

                        ' The first landline number is made visible at 90 pixels. No caption is
                        ' set, so it keeps its default header.
                        dgList.DisplayLayout.Bands(0).Columns("LandLine1").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("LandLine1").Width = 90
                        dgList.DisplayLayout.Bands(0).Columns("ParentName").Hidden = True
                    End If

                Case "CRMAccount"
                    dgList.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
                    dgList.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.BorderStyleHeader = Infragistics.Win.UIElementBorderStyle.Default
                    dgList.DisplayLayout.Override.ResetMaxSelectedCells()

                    If dgList.DataSource IsNot Nothing Then
                        ' Account rows get wide columns: AccountName and AddressLine1 at 300
                        ' pixels, AddressLine2 at 200, BusinessTypeName at 100 and PostCode at 70.
                        ' Those widths, and the captions, are set only when a data source is
                        ' bound.
                        dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("AccountName").Header.Caption = "Account Name"
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Header.Caption = "Address Line 1"
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Width = 300
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Header.Caption = "Address Line 2"
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Width = 200
                        dgList.DisplayLayout.Bands(0).Columns("Town").Header.Caption = "Town"
                        dgList.DisplayLayout.Bands(0).Columns("County").Header.Caption = "County"
                        dgList.DisplayLayout.Bands(0).Columns("PostCode").Header.Caption = "Post Code"

                        dgList.DisplayLayout.Bands(0).Columns("LandLine1").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("LandLine1").Width = 90
                        dgList.DisplayLayout.Bands(0).Columns("AccountName").Width = 300
                        dgList.DisplayLayout.Bands(0).Columns("PostCode").Width = 70
                        dgList.DisplayLayout.Bands(0).Columns("BusinessTypeName").Width = 100
                        dgList.DisplayLayout.Bands(0).Columns("BusinessTypeName").Header.Caption = "Business Type Name"
                    End If

                Case "CRMContact"
                    dgList.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
                    dgList.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.BorderStyleHeader = Infragistics.Win.UIElementBorderStyle.Default
                    dgList.DisplayLayout.Override.ResetMaxSelectedCells()

                    If dgList.DataSource IsNot Nothing Then
                        ' Contacts show Title at 50 pixels and the split first and last names. The
                        ' combined ContactName and both ContactCategory columns are hidden.
                        dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("Title").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("Title").Width = 50
                        dgList.DisplayLayout.Bands(0).Columns("ContactName").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("FirstName").Header.Caption = "First Name"
                        dgList.DisplayLayout.Bands(0).Columns("LastName").Header.Caption = "Last Name"
                        dgList.DisplayLayout.Bands(0).Columns("ContactCategory").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("ContactCategoryString").Hidden = True

                        dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Header.Caption = "Address Line 1"
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Width = 300
                        dgList.DisplayLayout.Bands(0).Columns("Email").Width = 200
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Header.Caption = "Address Line 2"
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Width = 200
                        dgList.DisplayLayout.Bands(0).Columns("Town").Header.Caption = "Town"
                        dgList.DisplayLayout.Bands(0).Columns("County").Header.Caption = "County"
                        dgList.DisplayLayout.Bands(0).Columns("PostCode").Header.Caption = "Post Code"
                        dgList.DisplayLayout.Bands(0).Columns("PostCode").Width = 70
                        dgList.DisplayLayout.Bands(0).Columns("Town").Width = 130
                        dgList.DisplayLayout.Bands(0).Columns("LandLine1").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("LandLine1").Width = 90
                        ' ParentAccount is captioned and sized at 100 pixels, so the parent
                        ' account appears next to the contact's address, email and landline
                        ' details.
                        dgList.DisplayLayout.Bands(0).Columns("ParentAccount").Header.Caption = "Parent Account"
                        dgList.DisplayLayout.Bands(0).Columns("ParentAccount").Width = 100
                    End If

                Case "Pupil"
                    dgList.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
                    dgList.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.BorderStyleHeader = Infragistics.Win.UIElementBorderStyle.Default
                    dgList.DisplayLayout.Override.ResetMaxSelectedCells()

                    If dgList.DataSource IsNot Nothing Then
                        ' Pupils show last name, first name, date of birth at 70 pixels, the full
                        ' address, the parent home telephone as Tel Number, and the current
                        ' school. Every visible column is set Hidden = False explicitly. This
                        ' branch finds the identifier with the key Id.
                        dgList.DisplayLayout.Bands(0).Columns("Id").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("LastName").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("FirstName").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("DOB").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("DOB").Width = 70

                        dgList.DisplayLayout.Bands(0).Columns("LastName").Header.Caption = "Last Name"
                        dgList.DisplayLayout.Bands(0).Columns("FirstName").Header.Caption = "First Name"
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Header.Caption = "Address Line 1"
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Width = 150
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Header.Caption = "Address Line 2"
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Width = 150
                        dgList.DisplayLayout.Bands(0).Columns("Town").Header.Caption = "Town"
                        dgList.DisplayLayout.Bands(0).Columns("Town").Width = 150
                        dgList.DisplayLayout.Bands(0).Columns("County").Header.Caption = "County"
                        dgList.DisplayLayout.Bands(0).Columns("PostCode").Header.Caption = "Post Code"
                        dgList.DisplayLayout.Bands(0).Columns("PostCode").Width = 70
                        dgList.DisplayLayout.Bands(0).Columns("ParentHomeTelNo").Header.Caption = "Tel Number"
                        dgList.DisplayLayout.Bands(0).Columns("ParentHomeTelNo").Width = 90
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("Town").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("County").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("PostCode").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("ParentHomeTelNo").Hidden = False

                        ' PupilName and the pre-formatted name and address columns are hidden. The
                        ' split fields above are then the only name and address shown.
                        dgList.DisplayLayout.Bands(0).Columns("PupilName").Hidden = True

                        dgList.DisplayLayout.Bands(0).Columns("CurrentSchool").Header.Caption = "Current School"
                        dgList.DisplayLayout.Bands(0).Columns("CurrentSchool").Hidden = False

                        dgList.DisplayLayout.Bands(0).Columns("NameAndAddress").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("NameAndAddressSingleLine").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("AddressSingleLine").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("Address").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("Name").Hidden = True
                    End If

                Case "PupilPayerIndividual"
                    dgList.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
                    dgList.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
                    dgList.DisplayLayout.Override.BorderStyleHeader = Infragistics.Win.UIElementBorderStyle.Default
                    dgList.DisplayLayout.Override.ResetMaxSelectedCells()

                    If dgList.DataSource IsNot Nothing Then
                        ' Payer lists come in two forms, chosen by key. The individual form hides
                        ' ContactName and shows ContactTitle, ContactFirstName and
                        ' ContactLastName. The organisation form does the reverse. The address,
                        ' telephone, email and pre-formatted column settings are the same in both
                        ' branches.
                        dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("ContactName").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("Individual").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                        dgList.DisplayLayout.Bands(0).Columns("ContactTitle").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("ContactFirstName").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("ContactLastName").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("ContactLastName").Header.Caption = "Last Name"
                        dgList.DisplayLayout.Bands(0).Columns("ContactFirstName").Header.Caption = "First Name"
                        dgList.DisplayLayout.Bands(0).Columns("ContactTitle").Header.Caption = "Title"
                        ' The title column is narrowed to 45 pixels; first and last names keep
                        ' their default widths.
                        dgList.DisplayLayout.Bands(0).Columns("ContactTitle").Width = 45
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Header.Caption = "Address Line 1"
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Width = 150
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Header.Caption = "Address Line 2"
                        dgList.DisplayLayout.Bands(0).Columns("Town").Header.Caption = "Town"
                        dgList.DisplayLayout.Bands(0).Columns("County").Header.Caption = "County"
                        dgList.DisplayLayout.Bands(0).Columns("Postcode").Header.Caption = "Post Code"
                        dgList.DisplayLayout.Bands(0).Columns("Postcode").Width = 70
                        dgList.DisplayLayout.Bands(0).Columns("TelNo").Header.Caption = "Tel Number"
                        dgList.DisplayLayout.Bands(0).Columns("TelNo").Width = 90
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("Town").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("County").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("Postcode").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("TelNo").Hidden = False

                        dgList.DisplayLayout.Bands(0).Columns("Email").Width = 200
                        dgList.DisplayLayout.Bands(0).Columns("Name").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("Address").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("NameAndAddress").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("AddressSingleLine").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("NameAndAddressSingleLine").Hidden = True
                    End If

                Case "PupilPayerOrganisation"
                    dgList.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
                    dgList.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
                    dgList.DisplayLayout.Override.BorderStyleHeader = Infragistics.Win.UIElementBorderStyle.Default
                    dgList.DisplayLayout.Override.ResetMaxSelectedCells()

                    If dgList.DataSource IsNot Nothing Then
                        dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                        ' Organisation payers are identified by ContactName, so it is made visible
                        ' while the three personal name parts are hidden. The name columns are not
                        ' captioned.
                        dgList.DisplayLayout.Bands(0).Columns("ContactName").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("Individual").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                        dgList.DisplayLayout.Bands(0).Columns("ContactTitle").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("ContactFirstName").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("ContactLastName").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Header.Caption = "Address Line 1"
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Width = 150
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Header.Caption = "Address Line 2"
                        dgList.DisplayLayout.Bands(0).Columns("Town").Header.Caption = "Town"
                        dgList.DisplayLayout.Bands(0).Columns("County").Header.Caption = "County"
                        dgList.DisplayLayout.Bands(0).Columns("Postcode").Header.Caption = "Post Code"
                        dgList.DisplayLayout.Bands(0).Columns("Postcode").Width = 70
                        dgList.DisplayLayout.Bands(0).Columns("TelNo").Header.Caption = "Tel Number"
                        dgList.DisplayLayout.Bands(0).Columns("TelNo").Width = 90
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("Town").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("County").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("Postcode").Hidden = False
                        dgList.DisplayLayout.Bands(0).Columns("TelNo").Hidden = False

                        dgList.DisplayLayout.Bands(0).Columns("Email").Width = 200
                        dgList.DisplayLayout.Bands(0).Columns("Name").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("Address").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("NameAndAddress").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("AddressSingleLine").Hidden = True
                        dgList.DisplayLayout.Bands(0).Columns("NameAndAddressSingleLine").Hidden = True
                    End If

                Case "Remission"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    ' Remissions hide RemissionType, RemissionCat, RemissionValue and
                    ' AvailableOnline by key, leaving RemissionDsc, captioned Remission Name, as
                    ' the visible text.
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("RemissionType").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("RemissionCat").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("RemissionValue").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                    dgList.DisplayLayout.Bands(0).Columns("RemissionDsc").Header.Caption = "Remission Name"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("AvailableOnline").Hidden = True

                Case "RegisterKey"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    ' The register key description gets 300 pixels, the key character is captioned
                    ' Register Key Code, and the Present column is captioned as whether the pupil
                    ' counts as present.
                    dgList.DisplayLayout.Bands(0).Columns("RegisterKeyDsc").Header.Caption = "Register Key Description"
                    dgList.DisplayLayout.Bands(0).Columns("RegisterKeyDsc").Width = 300
                    dgList.DisplayLayout.Bands(0).Columns("RegisterKeyChar").Header.Caption = "Register Key Code"
                    dgList.DisplayLayout.Bands(0).Columns("Present").Header.Caption = "Pupil is classed as Present"

                    ' Colour is found by key here, unlike the report level and task result lists.
                    ' This list's colour editor therefore does not depend on column order.
                    dgList.DisplayLayout.Bands(0).Columns("Colour").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Color
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Sponsor"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("SponsorDsc").Header.Caption = "Sponsor Name"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True
                    ' Sponsors hide DebtorName along with ID and Archive.
                    dgList.DisplayLayout.Bands(0).Columns("DebtorName").Hidden = True

                Case "Subsidy"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Subsidy Name"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                    ' Only this branch calls ResumeLayout on the grid control, after the subsidy
                    ' columns are set.
                    dgList.ResumeLayout()

                Case "CreditReason"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' Credit reasons use the single-description template.
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Credit Reason Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "School"
                    ' Schools apply the same Override resets as the other entity lists, then
                    ' caption and size the name, address, telephone, email and school type columns
                    ' by key.
                    dgList.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
                    dgList.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.BorderStyleHeader = Infragistics.Win.UIElementBorderStyle.Default
                    dgList.DisplayLayout.Override.ResetMaxSelectedCells()

                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Name").Width = 200
                    dgList.DisplayLayout.Bands(0).Columns("Name").Header.Caption = "Name"
                    dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Header.Caption = "Address Line 1"
                    dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Width = 150
                    dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Header.Caption = "Address Line 2"
                    dgList.DisplayLayout.Bands(0).Columns("Town").Header.Caption = "Town"
                    dgList.DisplayLayout.Bands(0).Columns("County").Header.Caption = "County"
                    dgList.DisplayLayout.Bands(0).Columns("PostCode").Header.Caption = "Post Code"
                    dgList.DisplayLayout.Bands(0).Columns("PostCode").Width = 70
                    dgList.DisplayLayout.Bands(0).Columns("TelNo").Header.Caption = "Tel Number"
                    dgList.DisplayLayout.Bands(0).Columns("TelNo").Width = 90
                    dgList.DisplayLayout.Bands(0).Columns("Email").Header.Caption = "Email"
                    dgList.DisplayLayout.Bands(0).Columns("Email").Width = 200
                    dgList.DisplayLayout.Bands(0).Columns("SchoolTypeDsc").Header.Caption = "School Type"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                    ' Area and department columns are visible exactly when the connection's
                    ' parameters enable them. Their captions are chosen just below from the
                    ' product, independent of visibility.
                    If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseArea Then
                        dgList.DisplayLayout.Bands(0).Columns("AreaDsc").Hidden = False
                    Else
                        dgList.DisplayLayout.Bands(0).Columns("AreaDsc").Hidden = True
                    End If
                    If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseDepartment Then
                        dgList.DisplayLayout.Bands(0).Columns("DepartmentDsc").Hidden = False
                    Else
                        dgList.DisplayLayout.Bands(0).Columns("DepartmentDsc").Hidden = True
                    End If
                    ' For CARE, AreaDsc is captioned Ward and DepartmentDsc Borough. Any other
                    ' product gets Area and Department. A new product ID falls into Case Else and
                    ' gets the second pair.
                    Select Case CoreV4.Common.Product.ProductID
                        Case TortenixProductID.CARE
                            dgList.DisplayLayout.Bands(0).Columns("AreaDsc").Header.Caption = "Ward"
                            dgList.DisplayLayout.Bands(0).Columns("DepartmentDsc").Header.Caption = "Borough"
                        Case Else
                            dgList.DisplayLayout.Bands(0).Columns("AreaDsc").Header.Caption = "Area"
                            dgList.DisplayLayout.Bands(0).Columns("DepartmentDsc").Header.Caption = "Department"
                    End Select

                Case "SchoolType"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "School Type Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Department"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' The department list is labelled Borough Name for CARE and Department Name
                    ' otherwise, matching the captions used for the school list.
                    Select Case CoreV4.Common.Product.ProductID
                        Case TortenixProductID.CARE
                            dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Borough Name"
                        Case Else
                            dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Department Name"
                    End Select
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Borough"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' The borough list always uses Borough Name, whatever the product.
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Borough Name"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Subject"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Subject Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Prospectus"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    ' Prospectus sets only the vertical style, the hidden first column and the
                    ' caption.
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Prospectus Description"

                Case "Teacher"
                    ' Teachers apply the Override resets, then show the split names and contact
                    ' details. FullName, TeacherName and ContractBasis are hidden by key.
                    dgList.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
                    dgList.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Default
                    dgList.DisplayLayout.Override.HeaderAppearance.TextVAlign = Infragistics.Win.VAlign.Default
                    dgList.DisplayLayout.Override.BorderStyleHeader = Infragistics.Win.UIElementBorderStyle.Default
                    dgList.DisplayLayout.Override.ResetMaxSelectedCells()

                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Title").Hidden = False
                    dgList.DisplayLayout.Bands(0).Columns("FirstName").Hidden = False
                    dgList.DisplayLayout.Bands(0).Columns("LastName").Hidden = False
                    dgList.DisplayLayout.Bands(0).Columns("FullName").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("TeacherName").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("ContractBasis").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("LastName").Header.Caption = "Last Name"
                    dgList.DisplayLayout.Bands(0).Columns("FirstName").Header.Caption = "First Name"
                    dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Header.Caption = "Address Line 1"
                    dgList.DisplayLayout.Bands(0).Columns("AddressLine1").Width = 150
                    dgList.DisplayLayout.Bands(0).Columns("AddressLine2").Header.Caption = "Address Line 2"
                    dgList.DisplayLayout.Bands(0).Columns("Town").Header.Caption = "Town"
                    dgList.DisplayLayout.Bands(0).Columns("County").Header.Caption = "County"
                    dgList.DisplayLayout.Bands(0).Columns("Postcode").Header.Caption = "Post Code"
                    dgList.DisplayLayout.Bands(0).Columns("Postcode").Width = 70
                    dgList.DisplayLayout.Bands(0).Columns("Mobile1").Header.Caption = "Mobile No"
                    dgList.DisplayLayout.Bands(0).Columns("Mobile1").Width = 90
                    dgList.DisplayLayout.Bands(0).Columns("Email").Header.Caption = "Email"
                    dgList.DisplayLayout.Bands(0).Columns("Email").Width = 200
                    dgList.DisplayLayout.Bands(0).Columns("AreaDsc").Header.Caption = "Area"
                    dgList.DisplayLayout.Bands(0).Columns("DepartmentDsc").Header.Caption = "Department"
                    dgList.DisplayLayout.Bands(0).Columns("FacultyDsc").Header.Caption = "Faculty"
                    ' This later assignment decides Title's final state. The list shows no Title
                    ' column, despite the Hidden = False set earlier in the branch.
                    dgList.DisplayLayout.Bands(0).Columns("Title").Hidden = True

                    ' Area, department and faculty visibility each follow their own parameter flag
                    ' for the current connection. Each is set explicitly in both the enabled and
                    ' disabled branch.
                    If (ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseArea) Then
                        dgList.DisplayLayout.Bands(0).Columns("AreaDsc").Hidden = False
                    Else
                        dgList.DisplayLayout.Bands(0).Columns("AreaDsc").Hidden = True
                    End If
                    If (ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseDepartment) Then
                        dgList.DisplayLayout.Bands(0).Columns("DepartmentDsc").Hidden = False
                    Else
                        dgList.DisplayLayout.Bands(0).Columns("DepartmentDsc").Hidden = True
                    End If
                    If (ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseFaculty) Then
                        dgList.DisplayLayout.Bands(0).Columns("FacultyDsc").Hidden = False
                    Else
                        dgList.DisplayLayout.Bands(0).Columns("FacultyDsc").Hidden = True
                    End If

                    ' Position 15 is hidden by index, not by key. The bound teacher data must have
                    ' at least sixteen columns, and whichever column sits sixteenth is the one
                    ' hidden.
                    dgList.DisplayLayout.Bands(0).Columns(15).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "EventCategory"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    ' The event lookup lists (categories, interest sources, levels, sections,
                    ' types, periods and cancel reasons) use the single-description template and
                    ' differ only in caption.
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Event Category Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "EventInterestSource"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Event Interest Source Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "EventLevel"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Event Level Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "EventSection"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Event Section Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "EventType"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Event Type Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "EventPeriod"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Event Period Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Event"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    ' Events show the title at 400 pixels and the code, hide the first column and
                    ' Archive, and caption the next schedule column.
                    dgList.DisplayLayout.Bands(0).Columns("EventTitle").Header.Caption = "Title"
                    dgList.DisplayLayout.Bands(0).Columns("EventTitle").Width = 400
                    dgList.DisplayLayout.Bands(0).Columns("EventCode").Header.Caption = "Code"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("NextSchedule").Header.Caption = "Next Schedule"
                    ' A new EventsDateSorter is set as the SortComparer on NextSchedule, so
                    ' header-click sorting on that column orders rows through that comparer
                    ' instead of the grid's default comparison. A fresh instance is created on
                    ' each call.
                    Dim sort As New EventsDateSorter
                    dgList.DisplayLayout.Bands(0).Columns("NextSchedule").SortComparer = sort

                Case "EventCancelReason"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Event Cancel Reason Description"
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                Case "Opportunity"
                    dgList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Vertical
                    dgList.DisplayLayout.Bands(0).Columns(0).Hidden = True
                    dgList.DisplayLayout.Bands(0).Columns("Archive").Hidden = True

                    ' The opportunity columns get fixed widths, from 280 pixels for the account
                    ' name down to 60 for the pipeline and status columns.
                    dgList.DisplayLayout.Bands(0).Columns("AccountName").Width = 280
                    dgList.DisplayLayout.Bands(0).Columns("ContactName").Width = 160
                    dgList.DisplayLayout.Bands(0).Columns("OpportunityDsc").Width = 180
                    dgList.DisplayLayout.Bands(0).Columns("Pipeline").Width = 60
                    dgList.DisplayLayout.Bands(0).Columns("Status").Width = 60
                    dgList.DisplayLayout.Bands(0).Columns("CreateDate").Width = 125
                    dgList.DisplayLayout.Bands(0).Columns("ExpectedCloseDate").Width = 125


                    ' The department description follows the UseDepartment parameter flag, as in
                    ' the school and centre lists.
                    If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseDepartment Then
                        dgList.DisplayLayout.Bands(0).Columns("DepartmentDsc").Hidden = False
                    Else
                        dgList.DisplayLayout.Bands(0).Columns("DepartmentDsc").Hidden = True
                    End If

                    ' The value list maps the Status column's data values to display text: 0 to
                    ' Open, 1 to Won, 2 to Lost and 3 to Suspended. A cell holding 2 therefore
                    ' shows Lost.
                    Dim EventStatusList As New Infragistics.Win.ValueList
                    EventStatusList.Key = "Status"
                    Dim EventStatusOpen As New Infragistics.Win.ValueListItem(0, "Open")
                    Dim EventStatusWon As New Infragistics.Win.ValueListItem(1, "Won")
                    Dim EventStatusLost As New Infragistics.Win.ValueListItem(2, "Lost")
                    Dim EventStatusSuspended As New Infragistics.Win.ValueListItem(3, "Suspended")
                    EventStatusList.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {EventStatusOpen, EventStatusWon, EventStatusLost, EventStatusSuspended})
                    ' Clearing the layout's value lists first removes every list previously added
                    ' to this grid's layout, not only an earlier Status list. The new list is then
                    ' added and bound to the Status column.
                    dgList.DisplayLayout.ValueLists.Clear()
                    dgList.DisplayLayout.ValueLists.Add(EventStatusList)
                    dgList.DisplayLayout.Bands(0).Columns("Status").ValueList = EventStatusList
                    ' An Equals condition with Open is added to the Status column filter. The
                    ' condition is appended to whatever conditions that filter already holds.
                    dgList.DisplayLayout.Bands(0).ColumnFilters("Status").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, "Open")

                Case Else
                    ' An unrecognised key exits straight away with False and skips the True
                    ' assignment below. By then only the multi-column sort setting from the top
                    ' has been applied to the grid.
                    DisplayLines = False
                    Exit Function

            End Select

            ' Reached only after a matched branch finishes without an exception. This includes
            ' branches that changed nothing because no data source was bound.
            DisplayLines = True

        Catch ex As Exception
            ' The message joins both keys and the exception text. For example, Function Key Area
            ' and Sub Function List give DisplayLines for Function Key Area Sub Function List,
            ' then a dash and the message. The second argument names the routine.
            CoreV4.CoreFunctions.ShowErrorMessage("DisplayLines for Function Key " & FunctionKey & " Sub Function " & SubFunctionKey & " - " & ex.Message, "DisplayLines")
            ' Any exception, including a column key the bound data does not expose, ends in False
            ' after the message is shown. Settings applied before the failure stay in place.
            DisplayLines = False
        End Try

    End Function


#End Region


End Class
