' Holds part of the view model for one study member in a pupil activity list, on top of the shared
' pupil activity behaviour. It supplies caption text through GetLanguageString, maps the base
' class's activity properties onto this class's own fields, and adds extra toolbar commands when
' the member is used for authorising change requests. Setting UseAs rebuilds the toolbar
' definitions and then refreshes them. Each added command decides its visibility at refresh time
' by calling ShowToolBarTool with its own key, which reads the current Status and InvoiceTransID.
' Selecting the row makes it the parent collection's current item and, after a short delay, may
' expand its study items.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

    ''' <summary>
    ''' Exposes LeaveReasonInfo under the base class's activity name. PropertyChanged is raised
    ''' under the activity name only when ChangePropertyValue returns True, so assigning the same
    ''' text again raises no notification.
    ''' </summary>
    Public Overrides Property ActivityLeaveReasonInfo As String
        Get
            Return LeaveReasonInfo
        End Get
        Set
            ' ChangePropertyValue both stores the value and reports whether it changed. The return
            ' value is the only thing that gates the notification.
            If ChangePropertyValue(LeaveReasonInfo, Value) Then
                RaisePropertyChanged(NameOf(ActivityLeaveReasonInfo))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Maps the base class's activity finish date onto FinishDate. It uses the same change-gated
    ''' notification as ActivityLeaveReasonInfo. Nothing (no date) is a valid value here because the
    ''' type is Date?.
    ''' </summary>
    Public Overrides Property ActivityFinishDate As Date?
        Get
            Return FinishDate
        End Get
        Set
            If ChangePropertyValue(FinishDate, Value) Then
                RaisePropertyChanged(NameOf(ActivityFinishDate))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every caption property below calls GetLanguageString with a lookup key and a default English
    ''' text. None of them stores a value or raises notifications.
    ''' </summary>
    Public ReadOnly Property ChargeDetails_Header As String
        Get
            Return GetLanguageString("ChargeDetails_Header", "Charge Details")
        End Get
    End Property

    ''' <summary>
    ''' Unwraps the nullable LeaveRequestDate because the override must return a non-nullable Date.
    ''' Calling .Value on an empty Nullable throws InvalidOperationException, so a leave request
    ''' date must be set before this is read.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityLeaveRequestDate As Date
        Get
            Return LeaveRequestDate.Value
        End Get
    End Property

    ''' <summary>
    ''' Read-only pass-through of LeaveRequestInfo for the base class's activity contract. It raises
    ''' no notification of its own.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityLeaveRequestInfo As String
        Get
            Return LeaveRequestInfo
        End Get
    End Property

    ''' <summary>
    ''' Selects the mode this member is shown in. The mode controls which toolbar commands
    ''' DefineMenuToolBar adds and how ShowToolBarTool answers.
    ''' </summary>
    Public Property UseAs As UseAsEnum
        Get
            Return m_UseAs
        End Get
        Set(value As UseAsEnum)
            ' The steps inside run only when the mode actually changes. Re-assigning the current
            ' mode therefore does not rebuild the toolbar.
            If ChangePropertyValue(m_UseAs, value) Then
                RaisePropertyChanged(NameOf(UseAs))

                ' The definitions are rebuilt before the refresh because the refresh works from
                ' the item list that DefineMenuToolBar produces. The new mode's commands must
                ' exist before they are redrawn.
                DefineMenuToolBar()
                RefreshToolBar()
            End If
        End Set
    End Property

    Public ReadOnly Property AcceptedDate_Label As String
        Get
            Return GetLanguageString("AcceptedDate_Label", "Accepted Date :")
        End Get
    End Property

    Public ReadOnly Property StudyDetail_Label As String
        Get
            Return GetLanguageString("StudyDetail_Label", "Study Detail")
        End Get
    End Property

    Public ReadOnly Property WebLinks_Label As String
        Get
            Return GetLanguageString("WebLinks_Label", "Web Links")
        End Get
    End Property

    Public ReadOnly Property TotalDiscount_Label As String
        Get
            Return GetLanguageString("TotalDiscount_Label", "Total Discount : ")
        End Get
    End Property

    Public ReadOnly Property TotalCharge_Label As String
        Get
            Return GetLanguageString("TotalCharge_Label", "Total Charge : ")
        End Get
    End Property

    Public ReadOnly Property LastInvite_Label As String
        Get
            Return GetLanguageString("LastInvite_Label", "Last Invite : ")
        End Get
    End Property

    ''' <summary>
    ''' Auto-property with no change notification. A binding will not see a replacement of this
    ''' model unless another property change triggers a re-read.
    ''' </summary>
    Public Property LKServiceTypeModel As LKServiceTypeModel

    ''' <summary>
    ''' The default text here is "Study Detail", the same default that StudyDetail_Label uses. Only
    ''' the lookup key tells the two captions apart.
    ''' </summary>
    Public ReadOnly Property StudyItem_ColLabel As String
        Get
            Return GetLanguageString("StudyItem_ColLabel", "Study Detail")
        End Get
    End Property

    Public ReadOnly Property Narrative_ColLabel As String
        Get
            Return GetLanguageString("Narrative_ColLabel", "Narrative")
        End Get
    End Property

    Public ReadOnly Property Cost_ColLabel As String
        Get
            Return GetLanguageString("Cost_ColLabel", "Cost")
        End Get
    End Property

    Public ReadOnly Property Discount_ColLabel As String
        Get
            Return GetLanguageString("Discount_ColLabel", "Discount")
        End Get
    End Property

    Public ReadOnly Property SubTotal_ColLabel As String
        Get
            Return GetLanguageString("SubTotal_ColLabel", "Sub Total")
        End Get
    End Property

    Public ReadOnly Property VAT_ColLabel As String
        Get
            Return GetLanguageString("VAT_ColLabel", "Vat")
        End Get
    End Property

    Public ReadOnly Property Total_ColLabel As String
        Get
            Return GetLanguageString("Total_ColLabel", "Total")
        End Get
    End Property

    Public ReadOnly Property Expires_ColLabel As String
        Get
            Return GetLanguageString("Expires_ColLabel", "Expires")
        End Get
    End Property

    Public ReadOnly Property OpenDate_ColLabel As String
        Get
            Return GetLanguageString("OpenDate_ColLabel", "Open Date")
        End Get
    End Property

    Public ReadOnly Property Info_ColLabel As String
        Get
            Return GetLanguageString("Info_ColLabel", "Info")
        End Get
    End Property

    ''' <summary>
    ''' Makes this row the parent collection's current item, then schedules a delayed expansion of
    ''' its study items. The assignment is skipped when this instance is already current, so
    ''' selecting it again does not re-set the current item.
    ''' </summary>
    Public Overrides Sub SetPupilActivityParentCurrentViewModel()
        If Not ParentCollection.CurrentListViewModel Is Me Then
            ParentCollection.CurrentListViewModel = Me
        End If

        ' Fire-and-forget work on a thread pool thread. The method does not wait for it, so the
        ' two property notifications at the end are raised before the delayed check runs.
        Task.Run(
            Sub()
                ' The key is captured before the delay. After the wait it is compared with
                ' whatever entry is current at that moment.
                Dim myKey = StudyMember
                ' Blocks only the background thread for 300 ms. If the user selects another row
                ' within that time, the comparison below fails and this row stays collapsed. For
                ' example, selecting row A and then row B 100 ms later expands only B.
                Task.Delay(300).Wait()
                ' The null check covers the case where the selection was cleared during the delay.
                ' AndAlso stops ActivityEntryID from being read on Nothing.
                If ParentCollection.CurrentListViewModel IsNot Nothing AndAlso
                   myKey = ParentCollection.CurrentListViewModel.ActivityEntryID Then
                    StudyItems_IsExpanded = True
                End If
            End Sub)
        ' Notifies bindings so that summary and transfer visibility are re-evaluated for the newly
        ' current row. This happens straight away, without waiting for the delayed expansion.
        RaisePropertyChanged("SummaryVisible")
        RaisePropertyChanged("StudyTransferVisible")
    End Sub

    ''' <summary>
    ''' Builds the toolbar item list. The base definitions come first, and six authorisation
    ''' commands are appended only in StudyMemberChangeRequestAuthorise mode. The method returns the
    ''' shared ToolBarItems list rather than a new one.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base call runs first so the commands below are appended after whatever the base
        ' defines. The base return value is ignored, and the list is read from ToolBarItems
        ' afterwards.
        MyBase.DefineMenuToolBar()

        ' In every other mode no extra commands are added, and the list contains only the base
        ' definitions.
        If UseAs = UseAsEnum.StudyMemberChangeRequestAuthorise Then

            ' Each command pairs a key, a tooltip and icon path data with a visibility lambda. The
            ' lambda defers the decision to ShowToolBarTool using the same key, so visibility
            ' follows Status and InvoiceTransID at each refresh instead of being fixed when the
            ' item is created.
            ToolBarItems.Add(New ToolBarItem() With {
                             .ToolBarItemKey = "EditStudy",
                             .ToolBarToolTip = "Edit Study Detail",
                             .ButtonPath = "M3.3997434,22.001989L7.9999695,26.764826 7.9999695,22.001989z M16.362266,16.640196L16.129938,16.869006" &
                                           " 15.510936,20.33301 18.937945,19.346009 19.062141,19.223697z M5.0069956,12L15.000996,12 15.000996,14 5.0069956,14z M23.762037,9.3524799" &
                                           "L17.787971,15.23608 20.487872,17.819603 26.379948,12.016942z M5.0069998,8L16.999958,8 16.999958,10 5.0069998,10z M26.498966,6.6569958" &
                                           "L25.186848,7.9492459 27.804781,10.613731 29.152973,9.2859983z M5.0070003,4L16.999958,4 16.999958,6 5.0070003,6z M2.8839929,2C2.6389937" &
                                           ",2 2.4119945,2.0930004 2.2429948,2.2620001 2.0859954,2.4189997 1.9999957,2.625 1.9999955,2.842L2.033838,20.001986 9.999958,20.001986 9." &
                                           "999958,28 19.113941,28C19.60094,28,19.996939,27.623,19.996939,27.16L19.996939,21.110278 19.979948,21.12701 12.976929,23.146012 14.2" &
                                           "73932,15.890005 19.996939,10.254055 19.996939,2.8400002C19.996939,2.3769999,19.60094,2,19.113941,2z M2.8839929,0L19.113941,0C20.703" &
                                           "936,0,21.996931,1.2740002,21.996931,2.8400002L21.996931,8.2844851 26.502966,3.8469934 31.999981,9.2899985 21.996931,19.140739 21." &
                                           "996931,27.16C21.996931,28.726,20.703936,30,19.113941,30L8.3439753,30 0.037002087,21.399 2.3841858E-06,2.8459997C-0.00099802017,2.0" &
                                           "939999 0.29300117,1.3850002 0.82699966,0.84899998 1.3739977,0.30200005 2.1039953,0 2.8839929,0z",
                            .ToolBarItemVisibleAction = Function() ShowToolBarTool("EditStudy")
                             })

            ' The Withdrawal command is shown whenever Status is not "C" (see ShowToolBarTool).
            ToolBarItems.Add(New ToolBarItem() With {
                             .ToolBarItemKey = "Withdrawal",
                             .ToolBarToolTip = "Withdrawal this person",
                             .ButtonPath = "M8,26L14,26C14.552,26 15,26.447 15,27 15,27.552999 14.552,28 14,28L8,28C7.448,28 7,27.552999 7,27 7,26.447 7.448,26 8,26z " &
                                           "M8,22L14,22C14.552,22 15,22.447 15,23 15,23.552999 14.552,24 14,24L8,24C7.448,24 7,23.552999 7,23 7,22.447 7.448,22 8,22z M21." &
                                           "184697,20.184996C21.440588,20.184996,21.696355,20.282743,21.891367,20.478237L24.010005,22.59667 26.128643,20.478237C26.518668,20" &
                                           ".087249 27.15171,20.087249 27.542735,20.478237 27.93376,20.868224 27.93376,21.501204 27.542735,21.892191L25.424097,24.01062" &
                                           "5 27.542733,26.129056C27.933759,26.520043 27.933759,27.152023 27.542733,27.543011 27.34772,27.738004 27.091704,27.836001 26.83" &
                                           "5688,27.836001 26.579671,27.836001 26.323654,27.738004 26.128641,27.543011L24.010005,25.42458 21.891369,27.543011C21.696356,27" &
                                           ".738004 21.44034,27.836001 21.184323,27.836001 20.928307,27.836001 20.67229,27.738004 20.477277,27.543011 20.086252,27.152023" &
                                           " 20.086252,26.520043 20.477277,26.129056L22.595913,24.010625 20.477276,21.892191C20.08625,21.501204 20.08625,20.868224 20.4772" &
                                           "76,20.478237 20.672789,20.282743 20.928805,20.184996 21.184697,20.184996z M23.98474,18.003867C22.450744,18.003867 20.918746,1" &
                                           "8.586883 19.752746,19.752916 17.415742,22.089927 17.420747,25.896991 19.761749,28.238029 22.104751,30.579068 25.909742,30.58602" &
                                           "6 28.247739,28.249016 30.583737,25.912005 30.57974,22.105918 28.237744,19.763903 27.064741,18.590851 25.523741,18.003867 23.9" &
                                           "8474,18.003867z M23.992248,16.005088C26.040747,16.007087 28.090246,16.788852 29.651746,18.34988 32.773739,21.470899 32.777737,2" &
                                           "6.545987 29.66174,29.663038 28.105741,31.219031 26.060743,31.997058 24.014739,31.997058 21.963745,31.997058 19.911743,31.21604" &
                                           "1 18.347748,29.652052 15.226747,26.530972 15.221742,21.455945 18.338746,18.338894 19.896248,16.780856 21.943748,16.003089 23.9" &
                                           "92248,16.005088z M11.705002,12.842014C9.6730008,12.842014,8.0679994,14.14501,7.6419992,16.000005L15.768005,16.000005C15.342005,14.1" &
                                           "4501,13.737004,12.842014,11.705002,12.842014z M11.704995,6.5260096C10.625995,6.5260096 9.7479949,7.4000101 9.7479949,8.473011 9." &
                                           "7479949,9.5470114 10.625995,10.422012 11.704995,10.422012 12.783994,10.422012 13.661994,9.5470114 13.661994,8.473011 13.661994," &
                                           "7.4000101 12.783994,6.5260096 11.704995,6.5260096z M11.704995,4.5260086C13.886994,4.5260086 15.661994,6.2970095 15.661994,8.4730" &
                                           "11 15.661994,9.6295428 15.161042,10.671773 14.364246,11.394743L14.34307,11.413057 14.404632,11.440389C16.478466,12.422746,17.88" &
                                           "0007,14.518166,17.880007,17.000002L17.880007,18 5.5299978,18 5.5299978,17.000002C5.5299978,14.518166,6.9315386,12.422746,9.00537" &
                                           "3,11.440389L9.066925,11.413062 9.0457435,11.394743C8.2489476,10.671773 7.7479954,9.6295428 7.7479954,8.473011 7.7479954,6.29700" &
                                           "95 9.522995,4.5260086 11.704995,4.5260086z M0,0L24,0 24,14 22,14 22,2 2,2 2,30 17,30 17,32 0,32z",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("Withdrawal")
                             })

            ' The RestoreItem command appears only for Status "C" with no InvoiceTransID. This
            ' makes it the counterpart of Withdrawal, which is hidden for Status "C".
            ToolBarItems.Add(New ToolBarItem() With {
                             .ToolBarItemKey = "RestoreItem",
                             .ToolBarToolTip = "Restore this person to the Study",
                             .ButtonPath = "M5.032011,20C5.5840111,20 6.032011,20.447999 6.032011,21 6.032011,21.552 5.5840111,22 5.032011,22 4.480011,22 " &
                                           "4.032011,21.552 4.032011,21 4.032011,20.447999 4.480011,20 5.032011,20z M5.032011,12C5.5840111,12 6.032011,12.448 6.032011,13 6.0" &
                                           "32011,13.552 5.5840111,14 5.032011,14 4.480011,14 4.032011,13.552 4.032011,13 4.032011,12.448 4.480011,12 5.032011,12z M30.4299" &
                                           "89,6.9890384L31.84201,8.4050511 26.846974,13.382033 31.98999,18.507025 30.578,19.923038 24.01399,13.382033z M22.998993,6.9849756" &
                                           "L24.410991,8.4009759 19.416999,13.378977 24.559991,18.503977 23.147993,19.919978 16.584004,13.378977z M5.032011,3.9689891C5.584" &
                                           "0111,3.9689889 6.032011,4.4169888 6.032011,4.9689891 6.032011,5.5209888 5.5840111,5.9689888 5.032011,5.9689885 4.480011,5.968988" &
                                           "8 4.032011,5.5209888 4.032011,4.9689891 4.032011,4.4169888 4.480011,3.9689889 5.032011,3.9689891z M0.99999046,0L23.999789,0C24.5" &
                                           "51784,0,24.99978,0.44799995,24.99978,1L24.99978,3.9999998 22.999798,3.9999998 22.999798,2 1.9999828,2 1.9999828,7.9999998 16,7.9" &
                                           "999998 16,9.9999995 1.9999828,9.9999995 1.9999828,16 16,16 16,18 1.9999828,18 1.9999828,24 22.999798,24 22.999798,23 24.99978,23 " &
                                           "24.99978,24 25.207778,24C25.215778,24.01,24.99978,24.017999,24.99978,24.027999L24.99978,25C24.99978,25.552,24.551784,26,23.999789" &
                                           ",26L22.999798,26 0.99999046,26C0.44799614,26,0,25.552,0,25L0,1C0,0.44799995,0.44799614,0,0.99999046,0z",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("RestoreItem")
                             })

            ' The PostCredit command's visibility depends only on InvoiceTransID having a value,
            ' whatever the Status is.
            ToolBarItems.Add(New ToolBarItem() With {
                             .ToolBarItemKey = "PostCredit",
                             .ToolBarToolTip = "Post an Adjustment",
                             .ButtonPath = "M15.46199,19.379236L15.46199,21.012991C15.46199,21.789999 18.172011,23.216987 22.598004,23.216987 27.023996,23.21698" &
                                           "7 29.733009,21.789999 29.733009,21.012991L29.733009,19.379777 29.469954,19.519794C27.712291,20.406997 25.146132,20.861989 22.598" &
                                           "008,20.861989 20.049885,20.861989 17.483726,20.406997 15.726064,19.519794z M22.598008,14.471991C18.17201,14.471991 15.462012,15" &
                                           ".89899 15.462012,16.67599 15.462012,17.45299 18.17201,18.88099 22.598008,18.88099 27.024006,18.88099 29.733006,17.45299 29.7330" &
                                           "06,16.67599 29.733006,15.89899 27.024006,14.471991 22.598008,14.471991z M22.598008,12.490992C27.057225,12.490992,31.571674,13.88" &
                                           "3435,31.711662,16.548138L31.714977,16.674991 31.715004,16.67599 31.715004,21.012991C31.715004,23.759986 27.128,25.19799 22.5980" &
                                           "04,25.19799 18.068007,25.19799 13.481004,23.759986 13.481004,21.012991L13.481004,16.674991 13.484354,16.548138C13.624343,13.883" &
                                           "435,18.138792,12.490992,22.598008,12.490992z M1.9810028,8.6452446L1.9810028,10.279992C1.9810028,11.056992 4.6910057,12.483993 9.1" &
                                           "170111,12.483993 13.543017,12.483993 16.25202,11.056992 16.252019,10.279992L16.252019,8.6457767 15.988968,8.7857909C14.2313" &
                                           "02,9.6729937 11.665139,10.127986 9.1170111,10.127986 6.5688829,10.127986 4.0027199,9.6729937 2.2450542,8.7857909z M30.021921," &
                                           "5.4751835L29.940878,5.511116C28.717254,6.0257397 27.105505,6.2709894 25.553006,6.2709894 24.000507,6.2709894 22.38876,6.0257397" &
                                           " 21.165136,5.511116L21.087011,5.4764786 21.087011,6.3739948C21.208011,6.6789951 22.72201,7.5279951 25.553006,7.5279951 28.384004" &
                                           ",7.5279951 29.898003,6.6789951 30.023003,6.3419952z M9.1170111,3.7379875C4.6910057,3.7379875 1.9810028,5.1649876 1.9810028,5.94198" &
                                           "7 1.9810028,6.7189865 4.6910057,8.146987 9.1170111,8.146987 13.543017,8.146987 16.25202,6.7189865 16.252019,5.941987 16.25202,5" &
                                           ".1649876 13.543017,3.7379875 9.1170111,3.7379875z M25.553006,1.9809971C22.810478,1.9809971,21.303922,2.776824,21.098797,3.1338549" &
                                           "L21.087011,3.1585979 21.087011,3.1739187 21.098797,3.1943207C21.303922,3.493166 22.810478,4.2889929 25.553006,4.2889929 28.29800" &
                                           "4,4.2889929 29.804003,3.4909945 30.008003,3.1349945 29.804003,2.7789955 28.298004,1.9809971 25.553006,1.9809971z M9.1170111,1.75" &
                                           "69885C13.647017,1.7569885,18.234022,3.1939878,18.234022,5.941987L18.234022,10.279992C18.234022,13.026993 13.647017,14.464994 9.1" &
                                           "170111,14.464994 4.5870056,14.464994 0,13.026993 0,10.279992L0,5.9419889C0,3.1939878,4.5870056,1.7569885,9.1170111,1.7569885z M" &
                                           "25.553006,0C28.658004,0,32,0.98099899,32,3.1349945L31.999975,3.1359959 32,6.3739948C32,8.5279942 28.658004,9.5089946 25.55300" &
                                           "6,9.5089946 22.448009,9.5089946 19.106013,8.5279942 19.106013,6.3739948L19.106013,3.1359959 19.106013,3.1349945C19.106013,0.98" &
                                           "099899,22.448009,0,25.553006,0z",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("PostCredit")
                             })

            ' The PublishStudy command is visible only for Status "E" or "M".
            ToolBarItems.Add(New ToolBarItem() With {
                             .ToolBarItemKey = "PublishStudy",
                             .ToolBarToolTip = "Publish Study Offer",
                             .ButtonPath = "M7.4590003,10.145014L8.3750002,11.922015 2.0000221,15.206005 2.0000221,23.359027 16.000022,30.571022 30.000009" &
                                           ",23.359034 30.000009,15.206014 24.530032,12.389012 25.446029,10.611011 31.458003,13.708013C31.791002,13.879013,31.999999,14.22301" &
                                           "4,31.999999,14.597014L31.999999,15.145019 32.000022,23.968035C32.000022,24.342027,31.790977,24.686021,31.45803,24.857011L16.458" &
                                           "03,32.584997C16.313987,32.659 16.157005,32.696018 16.000022,32.696018 15.842979,32.696018 15.685996,32.659 15.542014,32.584997L" &
                                           "0.54201425,24.857011C0.20900649,24.686021,2.2117556E-05,24.342027,2.2411597E-05,23.968035L2.2411597E-05,23.42002 0,14.597016C1.4" &
                                           "489888E-07,14.223016,0.20900014,13.879016,0.54200012,13.708016z M16,2.3674402L11.037107,6.9993229 13.500054,6.9993229C14.053042," &
                                           "6.9993229,14.500033,7.4463115,14.500033,7.9992976L14.500033,16.999069 17.499969,16.999069 17.499969,7.9992976C17.499969,7.446311" &
                                           "5,17.946958,6.9993229,18.499946,6.9993229L20.962894,6.9993229z M16,0C16.245244,0,16.490489,0.08949852,16.682985,0.26849365L24.1" &
                                           "82824,7.2683158C24.481818,7.5483088 24.580815,7.9832978 24.430818,8.3662882 24.278821,8.7482786 23.910831,8.9992719 23.4998" &
                                           "39,8.9992719L19.499925,8.9992719 19.499925,17.999044C19.499925,18.55203,19.052934,18.999019,18.499946,18.999018L13.500054,1" &
                                           "8.999018C12.947066,18.999019,12.500076,18.55203,12.500076,17.999044L12.500076,8.9992719 8.5001614,8.9992719C8.0891706,8.99927" &
                                           "19 7.7211787,8.7482786 7.5691816,8.3662882 7.4191849,7.9832978 7.5181829,7.5483088 7.8171765,7.2683158L15.317015,0.26849365C15.509511,0.08949852," &
                                           "15.754755,0,16,0z",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("PublishStudy")
                             })

            ' The RevokeItem command is visible only for Status "O".
            ToolBarItems.Add(New ToolBarItem() With {
                             .ToolBarItemKey = "RevokeItem",
                             .ToolBarToolTip = "Revoke this persons offer of a Study",
                             .ButtonPath = "M17.083987,5.3329921L19.083991,5.3329921 19.083991,12.999998 24.112003,12.999998 24.112003,15 17.083987,15z M18,0C" &
                                           "25.720001,0 32,6.2800293 32,14 32,21.719971 25.720001,28 18,28L18,26C24.617004,26 30,20.617004 30,14 30,7.3829956 24.617004,2 " &
                                           "18,2 11.382996,2 6,7.3829956 6,14L10.332992,14 5.1529961,19.199987 0,14 4,14C4,6.2800293,10.279999,0,18,0z",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("RevokeItem")
                             })
        End If

        ' The same list instance the toolbar refresh reads is returned, so a caller sees the items
        ' added above.
        Return ToolBarItems
    End Function

    ''' <summary>
    ''' Decides whether the command with the given key is visible. It starts from the base class's
    ''' answer and replaces it for the six keys added in authorisation mode. Unknown keys, and every
    ''' key outside that mode, keep the base answer.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' The base result is unwrapped with .Value, so the base must return a value for every key
        ' passed in. An empty Nullable here would throw InvalidOperationException.
        Dim show As Boolean = MyBase.ShowToolBarTool(ToolBarItemKey).Value

        ' Worked example: Status "C" with an InvoiceTransID gives Withdrawal hidden, RevokeItem
        ' hidden, EditStudy shown, PostCredit shown, PublishStudy hidden and RestoreItem hidden.
        ' The same Status without an InvoiceTransID shows RestoreItem and hides PostCredit.
        If UseAs = UseAsEnum.StudyMemberChangeRequestAuthorise Then
            Select Case ToolBarItemKey
                ' Withdrawal and RestoreItem never show together. One requires Status other than
                ' "C" and the other requires "C".
                Case "Withdrawal"
                    If Status = "C" Then
                        show = False
                    Else
                        show = True
                    End If
                Case "RevokeItem"
                    If Status = "O" Then
                        show = True
                    Else
                        show = False
                    End If
                ' EditStudy is always shown in this mode, whatever the base answer is.
                Case "EditStudy"
                    show = True
                Case "PostCredit"
                    If InvoiceTransID.HasValue Then
                        show = True
                    Else
                        show = False
                    End If
                Case "PublishStudy"
                    If Status = "E" Or Status = "M" Then
                        show = True
                    Else
                        show = False
                    End If
                Case "RestoreItem"
                    ' Both conditions must hold for RestoreItem to show: Status "C" and no invoice
                    ' transaction. Any InvoiceTransID hides it.
                    If Status = "C" Then
                        If InvoiceTransID.HasValue Then
                            show = False
                        Else
                            show = True
                        End If
                    Else
                        show = False
                    End If
            End Select
        End If

        ' A key not listed in the Select Case returns the base answer unchanged.
        Return show
    End Function

    ''' <summary>
    ''' Refreshes the toolbar of the record card two levels up, not this row's own toolbar. A
    ''' selection change therefore re-runs every visibility lambda against the current state.
    ''' </summary>
    Public Sub IsSelectedChanged()
        ParentCollection.ParentRecordCardViewModel.RefreshToolBar()
    End Sub

    ''' <summary>
    ''' Delegates all initialisation to the shared pupil activity routine, passing the owning
    ''' collection. ParentCollection must therefore already be set when this is called.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        PupilActivityViewModelInitialisation(ParentCollection)
    End Sub

    ''' <summary>
    ''' Always returns False and leaves FormattedValue unchanged, because the only branch is Case
    ''' Else. No property of this view model gets a custom label description.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case Else
                Return False

        End Select
    End Function

    ''' <summary>
    ''' Reacts only to changes of ContactConsentViewModelCollection, which it forwards as a
    ''' PupilConsentDetails_Visible notification so the consent section's visibility is re-read. Any
    ''' other property name is ignored.
    ''' </summary>
    Private Sub PupilViewModelPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case NameOf(ContactConsentViewModelCollection)
                RaisePropertyChanged("PupilConsentDetails_Visible")
        End Select
    End Sub

End Class
