' Configures the rate-charge grid on the activity rate form so that its columns match the banding
' type picked with the radio buttons. DefineGrid reads the checked state of rdoBTNone,
' rdoBTSessionNo, rdoBTPCoachStopNo and rdoBTProvisionNo, then writes Hidden flags and header
' captions on band 0 of dgActivityRateCharge. Those radios and that grid layout are the only state
' it reads or changes, and it never touches row values. Range and charge columns are handled as
' nine numbered pairs, Band1 to Band9. The flat option narrows the grid to the single Band1Charge
' column. It has to run once the grid has columns, because every setting is looked up by column
' key.
Imports Infragistics.Win.UltraWinGrid
Imports Newtonsoft.Json
Imports Tortenix.Dashboard.CustomActivity
Imports Tortenix.Models
Imports Infragistics.Win
Imports System.Drawing.Printing
Imports Tortenix.Manager.DataObject


Partial Public Class frmActivityRate
	Inherits frmRecordCardBase

#Region "Grid"

	''' <summary>
	''' Lays out band 0 of the rate grid for whichever banding radio is checked. Every branch sets
	''' Hidden on all nine Range and nine Charge columns, so the result depends only on the current
	''' selection and not on which type was shown before.
	''' </summary>
	Private Sub DefineGrid()
		' Until the grid has columns there is nothing to lay out. The guard covers only the case
		' of no columns at all. Every key used below (Band1Range to Band9Range, Band1Charge to
		' Band9Charge) must still exist on the bound data once columns are present.
		If dgActivityRateCharge.DisplayLayout.Bands(0).Columns.Count = 0 Then Exit Sub
		' The radios are tested in this order and the first checked one wins. A flat charge uses
		' only Band1Charge, so the other seventeen band columns are hidden.
		If rdoBTNone.Checked Then
			' Hiding a column only removes it from view. Any values already held in Band1Range to
			' Band9Range on the bound rows stay there. Switching to a flat charge and then back to
			' a banded type shows the earlier thresholds again.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Range").Hidden = True
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Range").Hidden = True
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Range").Hidden = True
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Range").Hidden = True
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Range").Hidden = True
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Range").Hidden = True
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Range").Hidden = True
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Range").Hidden = True
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Range").Hidden = True
			' Band1Charge is the one column made visible in all five branches. Under a flat charge
			' it holds the single price, and under the banded types it is the first band's charge.
			' The same column therefore carries both meanings.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Charge").Hidden = False
			' Band2Charge to Band9Charge are hidden here but not cleared. For example, a Charge 2
			' of 5 entered under session banding is still on the row after the flat option is
			' picked, and it reappears when a banded type is chosen again.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Charge").Hidden = True
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Charge").Hidden = True
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Charge").Hidden = True
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Charge").Hidden = True
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Charge").Hidden = True
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Charge").Hidden = True
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Charge").Hidden = True
			' This branch sets no Range captions, so the nine Range columns keep whatever captions
			' the last banded branch wrote, such as Session 1 to Session 9. Those captions stay
			' unseen only because all nine columns are hidden just above. Showing any of them in
			' this branch would need its caption set here as well.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Charge").Hidden = True
			' This caption is reset to "Charge 1" in every banded branch. Any branch added later
			' must also set it, or the flat-rate caption would carry over.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Charge").Header.Caption = "Charge"
		ElseIf rdoBTSessionNo.Checked Then
			' Session-count banding shows all nine range and nine charge columns.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Range").Hidden = False
			' Each RangeN column is unhidden together with its ChargeN partner further down, so
			' band N pairs a threshold with a charge. Coming from the flat option, this undoes the
			' Hidden = True that the flat branch set on all nine range columns.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Range").Hidden = False
			' Band1Charge is already visible under the flat option. It is still set here so that
			' this branch writes all eighteen flags itself and does not rely on the state another
			' branch left.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Charge").Hidden = False
			' The same Band1Range to Band9Range columns hold the thresholds for every banding
			' type. Only the caption changes, so values entered under one type stay in place and
			' reappear under another type's caption when the selection changes. For example, a 3
			' entered as "Session 3" becomes "Stop Band 3" after switching to stop banding.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Range").Header.Caption = "Session 1"
			' Captions are only header text. The column keys stay Band1Range to Band9Range, so
			' lookups by key, including those in this method, work the same under every caption.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Range").Header.Caption = "Session 2"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Range").Header.Caption = "Session 3"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Range").Header.Caption = "Session 4"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Range").Header.Caption = "Session 5"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Range").Header.Caption = "Session 6"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Range").Header.Caption = "Session 7"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Range").Header.Caption = "Session 8"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Range").Header.Caption = "Session 9"

			' The charge captions are identical in all four banded branches. Only the range
			' captions differ by type.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Charge").Header.Caption = "Charge 1"
			' Charge captions are numbered to line up with the range captions. The header Charge N
			' sits beside the threshold in range column N, for example Session 2 and Charge 2.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Charge").Header.Caption = "Charge 2"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Charge").Header.Caption = "Charge 3"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Charge").Header.Caption = "Charge 4"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Charge").Header.Caption = "Charge 5"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Charge").Header.Caption = "Charge 6"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Charge").Header.Caption = "Charge 7"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Charge").Header.Caption = "Charge 8"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Charge").Header.Caption = "Charge 9"
		ElseIf rdoBTPCoachStopNo.Checked Then
			' Transport-stop banding uses the same eighteen columns as session banding, with stop
			' captions on the ranges.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Range").Hidden = False
			' The four banded branches differ only in their range captions, and their Hidden
			' settings are identical. No shared code sets these flags. A change that shows fewer
			' bands for one type would have to be made in that type's branch alone.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Range").Hidden = False

			' Band1Charge is written here as in the other branches. When the selection moves from
			' the flat option to stop banding, this column stays visible and the other eight
			' charge columns reappear beside it.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Charge").Hidden = False

			' Writing all nine range captions replaces whichever set was there before. For
			' example, Session 1 to Session 9 left by a session layout become Stop Band 1 to Stop
			' Band 9. A caption skipped here would keep the earlier type's text.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Range").Header.Caption = "Stop Band 1"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Range").Header.Caption = "Stop Band 2"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Range").Header.Caption = "Stop Band 3"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Range").Header.Caption = "Stop Band 4"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Range").Header.Caption = "Stop Band 5"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Range").Header.Caption = "Stop Band 6"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Range").Header.Caption = "Stop Band 7"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Range").Header.Caption = "Stop Band 8"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Range").Header.Caption = "Stop Band 9"

			' Charge captions are reset even when the previous layout was another banded type that
			' already wrote the same text. They only differ after the flat option, which leaves
			' Band1Charge captioned Charge.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Charge").Header.Caption = "Charge 1"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Charge").Header.Caption = "Charge 2"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Charge").Header.Caption = "Charge 3"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Charge").Header.Caption = "Charge 4"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Charge").Header.Caption = "Charge 5"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Charge").Header.Caption = "Charge 6"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Charge").Header.Caption = "Charge 7"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Charge").Header.Caption = "Charge 8"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Charge").Header.Caption = "Charge 9"
		ElseIf rdoBTProvisionNo.Checked Then
			' Provision-count banding also shows all eighteen columns, with provision captions on
			' the ranges.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Range").Hidden = False
			' The radios are tested in order, so this branch runs only when rdoBTNone,
			' rdoBTSessionNo and rdoBTPCoachStopNo are all unchecked and rdoBTProvisionNo is
			' checked.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Range").Hidden = False

			' As in the other banded branches, all nine charge columns are made visible, which
			' gives nine band and charge pairs in this layout.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Charge").Hidden = False

			' The number of bands is fixed at nine by the column keys this method names. The same
			' nine apply to provision, session, stop and minute banding.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Range").Header.Caption = "Provision 1"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Range").Header.Caption = "Provision 2"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Range").Header.Caption = "Provision 3"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Range").Header.Caption = "Provision 4"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Range").Header.Caption = "Provision 5"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Range").Header.Caption = "Provision 6"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Range").Header.Caption = "Provision 7"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Range").Header.Caption = "Provision 8"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Range").Header.Caption = "Provision 9"

			' Only Header.Caption is changed on the charge columns. Their order, width and other
			' layout settings are left as the grid already has them.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Charge").Header.Caption = "Charge 1"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Charge").Header.Caption = "Charge 2"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Charge").Header.Caption = "Charge 3"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Charge").Header.Caption = "Charge 4"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Charge").Header.Caption = "Charge 5"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Charge").Header.Caption = "Charge 6"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Charge").Header.Caption = "Charge 7"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Charge").Header.Caption = "Charge 8"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Charge").Header.Caption = "Charge 9"
		Else
			' This branch runs whenever none of the four radios above is checked, including when
			' no radio is checked at all. In that case the grid is laid out for minute banding.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Range").Hidden = False
			' A radio added to this group without its own ElseIf above would fall into this branch
			' and be shown with minute captions.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Range").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Range").Hidden = False

			' Band1Charge is made visible here too. After the flat layout, Band2Charge to
			' Band9Charge join that single charge column once minute banding is in effect.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Charge").Hidden = False
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Charge").Hidden = False

			' Minute thresholds go in the same RangeN columns that the other banding types use.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Range").Header.Caption = "Minutes 1"
			' Minutes 1 to Minutes 9 replace whatever captions the previous banded type left, the
			' same way the stop and provision branches overwrite them.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Range").Header.Caption = "Minutes 2"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Range").Header.Caption = "Minutes 3"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Range").Header.Caption = "Minutes 4"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Range").Header.Caption = "Minutes 5"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Range").Header.Caption = "Minutes 6"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Range").Header.Caption = "Minutes 7"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Range").Header.Caption = "Minutes 8"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Range").Header.Caption = "Minutes 9"

			' The method ends after these captions without calling any refresh, so redrawing the
			' changed headers and columns is left to the grid itself.
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band1Charge").Header.Caption = "Charge 1"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band2Charge").Header.Caption = "Charge 2"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band3Charge").Header.Caption = "Charge 3"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band4Charge").Header.Caption = "Charge 4"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band5Charge").Header.Caption = "Charge 5"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band6Charge").Header.Caption = "Charge 6"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band7Charge").Header.Caption = "Charge 7"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band8Charge").Header.Caption = "Charge 8"
			Me.dgActivityRateCharge.DisplayLayout.Bands(0).Columns("Band9Charge").Header.Caption = "Charge 9"
		End If
	End Sub
#End Region


End Class
