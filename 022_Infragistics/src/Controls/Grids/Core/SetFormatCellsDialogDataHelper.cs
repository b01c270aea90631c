/*
 * Applies the edits from a format-cells dialog to a set of cell ranges by comparing a before
 * snapshot (OldData) with an after snapshot (NewData) and sending only the differing values to the
 * pane manager. ApplyChanges works in a fixed order: merging first, then the six border sides and
 * the diagonals, then the remaining cell-format properties. Borders that share a new color and
 * style are grouped into one SetBorders call, and GetBordersToSet copies the grouped sides into
 * OldData so that later comparisons treat them as done. The non-border properties go through a
 * single typed SetCellFormatting call when exactly one changed, or through one batched call
 * carrying a list of setters when several changed. ApplyFontChanges separately copies changed font
 * values onto a given font object.
 */
using System;
using System.Collections.Generic;

using Infragistics.Documents.Excel;
using Infragistics.Controls.Grids.Core.Dialogs;

namespace Infragistics.Controls.Grids.Core
{
	/// <summary>
	/// Holds the manager, both snapshots and the target ranges as public-to-assembly fields;
	/// callers fill them in before calling ApplyChanges.
	/// </summary>
	internal class SetFormatCellsDialogDataHelper
	{

		internal SpreadsheetPaneManager Manager;
		/// <summary>
		/// Snapshot taken before editing; ApplyChanges overwrites some of its border fields through
		/// GetBordersToSet, so after a call it no longer matches the original state.
		/// </summary>
		internal FormatCellsDialogData OldData;
		internal FormatCellsDialogData NewData;
		/// <summary>
		/// Target ranges, passed to each SetBorders and SetCellFormatting call; merging goes
		/// through the manager without them.
		/// </summary>
		internal SpreadsheetCellRange[] Ranges;

		/// <summary>
		/// Does nothing for properties whose old and new values compare equal, so an unchanged
		/// dialog produces no manager calls apart from the border checks, which also find nothing
		/// to do.
		/// </summary>
		internal void ApplyChanges()
		{
			FormatCellsDialogData o = this.OldData;
			FormatCellsDialogData n = this.NewData;

			// Merge state is touched only on change; any new value other than True, such as False
			// or Default, unmerges.
			if (o.MergeCells != n.MergeCells)
			{
				if (n.MergeCells == ExcelDefaultableBoolean.True )
				{
					this.Manager.MergeCells(SpreadsheetCellMergeOperation.Merge);
				}
				else
				{
					this.Manager.MergeCells(SpreadsheetCellMergeOperation.Unmerge);
				}
			}

			// The order of these calls matters because each one may fold other matching sides into
			// OldData, and the arguments are read from o only when each call starts. For example,
			// if bottom and top both become thin red, the bottom call sets both sides and copies
			// their new values into o, so the top call then sees equal old and new values and
			// skips.
			this.SetBorderIfDifferent(
				o.BottomBorderColorInfo, o.BottomBorderStyle,
				n.BottomBorderColorInfo, n.BottomBorderStyle);

			this.SetBorderIfDifferent(
				o.TopBorderColorInfo, o.TopBorderStyle,
				n.TopBorderColorInfo, n.TopBorderStyle);

			this.SetBorderIfDifferent(
				o.LeftBorderColorInfo, o.LeftBorderStyle,
				n.LeftBorderColorInfo, n.LeftBorderStyle);

			this.SetBorderIfDifferent(
				o.RightBorderColorInfo, o.RightBorderStyle,
				n.RightBorderColorInfo, n.RightBorderStyle);

			this.SetBorderIfDifferent(
				o.InsideVerticalBorderColorInfo, o.InsideVerticalBorderStyle,
				n.InsideVerticalBorderColorInfo, n.InsideVerticalBorderStyle);

			this.SetBorderIfDifferent(
				o.InsideHorizontalBorderColorInfo, o.InsideHorizontalBorderStyle,
				n.InsideHorizontalBorderColorInfo, n.InsideHorizontalBorderStyle);

			// Diagonals are applied only when the new direction is not Default, and only if their
			// direction, color or style differs; an earlier side call may already have copied a
			// matching diagonal color and style into o.
			if (n.DiagonalBorders != DiagonalBorders.Default)
			{
				if (n.DiagonalBorders != o.DiagonalBorders || n.DiagonalBorderColorInfo != o.DiagonalBorderColorInfo || n.DiagonalBorderStyle != o.DiagonalBorderStyle)
				{
					// The direction flags go through the format-value path, then color and style
					// through the border path, which also adds the DiagonalDown or DiagonalUp bits
					// to its SetBorders call.
					this.SetIfDifferent(
						o.DiagonalBorders,
						n.DiagonalBorders,
						CellFormatValue.DiagonalBorders,
						SpreadsheetUtilities.SetDiagonalBorders);
					this.SetBorderIfDifferent(
						o.DiagonalBorderColorInfo, o.DiagonalBorderStyle,
						n.DiagonalBorderColorInfo, n.DiagonalBorderStyle);
				}
			}

			// First pass over the non-border properties only counts how many differ; the count
			// picks the single-call path or the batched path, and zero leaves both paths skipped.
			int countOfChanged = 0;
			this.CheckWhatChanged((CellFormatValue v) => { ++countOfChanged; });

			// Each SetIfDifferent below repeats the same object.Equals test that CheckWhatChanged
			// used, so with a count of one exactly one of these calls reaches the manager.
			if (countOfChanged == 1)
			{
				this.SetIfDifferent(o.Fill,
					n.Fill,
					CellFormatValue.Fill,
					SpreadsheetUtilities.SetFill);
				this.SetIfDifferent(
					o.FontBold,
					n.FontBold,
					CellFormatValue.FontBold,
					SpreadsheetUtilities.SetBold);
				this.SetIfDifferent(
					o.FontColorInfo,
					n.FontColorInfo,
					CellFormatValue.FontColorInfo,
					SpreadsheetUtilities.SetFontColor);
				this.SetIfDifferent(
					o.FontHeight,
					n.FontHeight,
					CellFormatValue.FontHeight,
					SpreadsheetUtilities.SetFontSize);
				this.SetIfDifferent(
					o.FontItalic,
					n.FontItalic,
					CellFormatValue.FontItalic,
					SpreadsheetUtilities.SetItalic);
				this.SetIfDifferent(
					o.FontName,
					n.FontName,
					CellFormatValue.FontName,
					SpreadsheetUtilities.SetFontName);
				this.SetIfDifferent(
					o.FontStrikeout,
					n.FontStrikeout,
					CellFormatValue.FontStrikeout,
					SpreadsheetUtilities.SetStrikeThrough);
				this.SetIfDifferent(
					o.FontSuperscriptSubscriptStyle,
					n.FontSuperscriptSubscriptStyle,
					CellFormatValue.FontSuperscriptSubscriptStyle,
					SpreadsheetUtilities.SetSuperscriptSubscriptStyle);
				this.SetIfDifferent(
					o.FontUnderlineStyle,
					n.FontUnderlineStyle,
					CellFormatValue.FontUnderlineStyle,
					SpreadsheetUtilities.SetUnderline);
				this.SetIfDifferent(
					o.FormatString,
					n.FormatString,
					CellFormatValue.FormatString,
					SpreadsheetUtilities.SetFormatString);
				this.SetIfDifferent(
					o.HorizontalAlignment,
					n.HorizontalAlignment,
					CellFormatValue.Alignment,
					SpreadsheetUtilities.SetAlignment);
				this.SetIfDifferent(
					o.Indent,
					n.Indent,
					CellFormatValue.Indent,
					SpreadsheetUtilities.SetIndent);
				this.SetIfDifferent(
					o.Locked,
					n.Locked,
					CellFormatValue.Locked,
					SpreadsheetUtilities.SetLocked);
				// Rotation is nullable, and this setter unwraps it with Value, so the new rotation
				// must hold a value whenever it differs from the old one; Value throws on null.
				this.SetIfDifferent(
					o.Rotation,
					n.Rotation,
					CellFormatValue.Rotation,
					(WorksheetCellFormatProxy f, int? v) =>
					{
						SpreadsheetUtilities.SetRotation(f, v.Value);
					}
				);
				this.SetIfDifferent(
					o.ShrinkToFit,
					n.ShrinkToFit,
					CellFormatValue.ShrinkToFit,
					SpreadsheetUtilities.SetShrinkToFit);
				this.SetIfDifferent(
					o.VerticalAlignment,
					n.VerticalAlignment,
					CellFormatValue.VerticalAlignment,
					SpreadsheetUtilities.SetVerticalAlignment);
				this.SetIfDifferent(
					o.WrapText,
					n.WrapText,
					CellFormatValue.WrapText,
					SpreadsheetUtilities.SetWrapText);
			}
			else if (countOfChanged > 1)
			{
				// Second pass ORs the flag of every differing property into one mask, for example
				// FontBold | Indent when only those two changed.
				CellFormatValue propertiesChanged = 0;
				this.CheckWhatChanged((CellFormatValue v) => { propertiesChanged |= v; });
				List<Action<WorksheetCellFormatProxy>> setters = new List<Action<WorksheetCellFormatProxy>>();

				// Steps through single-bit flag values by shifting left from Alignment up to
				// WrapText, so each bit in that span is tested once; with the mask FontBold |
				// Indent only those two iterations build a setter.
				for (CellFormatValue i = CellFormatValue.Alignment; i <= CellFormatValue.WrapText; i = (CellFormatValue)((int)i << 1))
				{
					// A set bit that matches no case below leaves the setter null, and it is not
					// added to the list.
					Action<WorksheetCellFormatProxy> setter = null;
					if ((propertiesChanged & i) != 0)
					{
						switch (i)
						{
							case CellFormatValue.Fill:
								setter = (WorksheetCellFormatProxy f) =>
								{
									// Each setter reads NewData when it is invoked, not when it is
									// built, and asks GetValueChangedOptions for the options of
									// the proxy it is given.
									f.SetFill(this.NewData.Fill, false, SpreadsheetUtilities.GetValueChangedOptions(f));
								};
								break;
							case CellFormatValue.FontBold:
								setter = (WorksheetCellFormatProxy f) =>
								{
									// Font setters pass a getter and a setter lambda for the
									// matching IWorkbookFont property, together with the flag that
									// identifies it.
									f.SetFontProperty(this.NewData.FontBold, CellFormatValue.FontBold, false, SpreadsheetUtilities.GetValueChangedOptions(f),
										(IWorkbookFont font) => font.Bold, (IWorkbookFont font, ExcelDefaultableBoolean v) => font.Bold = v);
								};
								break;
							case CellFormatValue.FontColorInfo:
								setter = (WorksheetCellFormatProxy f) =>
								{
									f.SetFontProperty(this.NewData.FontColorInfo, CellFormatValue.FontColorInfo, false, SpreadsheetUtilities.GetValueChangedOptions(f),
										(IWorkbookFont font) => font.ColorInfo, (IWorkbookFont font, WorkbookColorInfo v) => font.ColorInfo = v);
								};
								break;
							case CellFormatValue.FontHeight:
								setter = (WorksheetCellFormatProxy f) =>
								{
									f.SetFontProperty(this.NewData.FontHeight, CellFormatValue.FontHeight, false, SpreadsheetUtilities.GetValueChangedOptions(f),
										(IWorkbookFont font) => font.Height, (IWorkbookFont font, int v) => font.Height = v);
								};
								break;
							case CellFormatValue.FontItalic:
								setter = (WorksheetCellFormatProxy f) =>
								{
									f.SetFontProperty(this.NewData.FontItalic, CellFormatValue.FontItalic, false, SpreadsheetUtilities.GetValueChangedOptions(f),
										(IWorkbookFont font) => font.Italic, (IWorkbookFont font, ExcelDefaultableBoolean v) => font.Italic = v);
								};
								break;
							case CellFormatValue.FontName:
								setter = (WorksheetCellFormatProxy f) =>
								{
									f.SetFontProperty(this.NewData.FontName, CellFormatValue.FontName, false, SpreadsheetUtilities.GetValueChangedOptions(f),
										(IWorkbookFont font) => font.Name, (IWorkbookFont font, string v) => font.Name = v);
								};
								break;
							case CellFormatValue.FontStrikeout:
								setter = (WorksheetCellFormatProxy f) =>
								{
									f.SetFontProperty(this.NewData.FontStrikeout, CellFormatValue.FontStrikeout, false, SpreadsheetUtilities.GetValueChangedOptions(f),
										(IWorkbookFont font) => font.Strikeout, (IWorkbookFont font, ExcelDefaultableBoolean v) => font.Strikeout = v);
								};
								break;
							case CellFormatValue.FontSuperscriptSubscriptStyle:
								setter = (WorksheetCellFormatProxy f) =>
								{
									f.SetFontProperty(this.NewData.FontSuperscriptSubscriptStyle, CellFormatValue.FontSuperscriptSubscriptStyle, false, SpreadsheetUtilities.GetValueChangedOptions(f),
										(IWorkbookFont font) => font.SuperscriptSubscriptStyle, (IWorkbookFont font, FontSuperscriptSubscriptStyle v) => font.SuperscriptSubscriptStyle = v);
								};
								break;
							case CellFormatValue.FontUnderlineStyle:
								setter = (WorksheetCellFormatProxy f) =>
								{
									f.SetFontProperty(this.NewData.FontUnderlineStyle, CellFormatValue.FontUnderlineStyle, false, SpreadsheetUtilities.GetValueChangedOptions(f),
										(IWorkbookFont font) => font.UnderlineStyle, (IWorkbookFont font, FontUnderlineStyle v) => font.UnderlineStyle = v);
								};
								break;
							case CellFormatValue.FormatString:
								setter = (WorksheetCellFormatProxy f) =>
								{
									f.SetFormatString(this.NewData.FormatString, false, SpreadsheetUtilities.GetValueChangedOptions(f));
								};
								break;
							case CellFormatValue.Alignment:
								setter = (WorksheetCellFormatProxy f) =>
								{
									f.SetAlignment(this.NewData.HorizontalAlignment, false, SpreadsheetUtilities.GetValueChangedOptions(f));
								};
								break;
							case CellFormatValue.Indent:
								setter = (WorksheetCellFormatProxy f) =>
								{
									f.SetIndent(this.NewData.Indent, false, SpreadsheetUtilities.GetValueChangedOptions(f));
								};
								break;
							case CellFormatValue.Locked:
								setter = (WorksheetCellFormatProxy f) =>
								{
									f.SetLocked(this.NewData.Locked, false, SpreadsheetUtilities.GetValueChangedOptions(f));
								};
								break;
							case CellFormatValue.Rotation:
								setter = (WorksheetCellFormatProxy f) =>
								{
									// Same unwrapping as in the single-change path: a differing
									// new Rotation must not be null here.
									f.SetRotation(this.NewData.Rotation.Value, false, SpreadsheetUtilities.GetValueChangedOptions(f));
								};
								break;
							case CellFormatValue.ShrinkToFit:
								setter = (WorksheetCellFormatProxy f) =>
								{
									f.SetShrinkToFit(this.NewData.ShrinkToFit, false, SpreadsheetUtilities.GetValueChangedOptions(f));
								};
								break;
							case CellFormatValue.VerticalAlignment:
								setter = (WorksheetCellFormatProxy f) =>
								{
									f.SetVerticalAlignment(this.NewData.VerticalAlignment, false, SpreadsheetUtilities.GetValueChangedOptions(f));
								};
								break;
							case CellFormatValue.WrapText:
								setter = (WorksheetCellFormatProxy f) =>
								{
									f.SetWrapText(this.NewData.WrapText, false, SpreadsheetUtilities.GetValueChangedOptions(f));
								};
								break;
						}

						if (setter != null)
						{
							setters.Add(setter);
						}
					}
				}

				// Sends all setters in one SetCellFormatting call with the combined mask, rather
				// than one call per property.
				this.Manager.SetCellFormatting(
					setters,
					(WorksheetCellFormatProxy f, List<Action<WorksheetCellFormatProxy>> a) =>
					{
						// For each proxy the setters run between BeforeSet and AfterSet, in list
						// order, which is the ascending bit order of the loop; the value returned
						// by BeforeSet is handed back to AfterSet.
						var cache = f.BeforeSet(true);
						for (int j = 0; j < a.Count; j++)
						{
							a[j].Invoke(f);
						}
						f.AfterSet(cache);
					}, this.Ranges, propertiesChanged, false);
			}
		}

		/// <summary>
		/// Uses object.Equals, so two nulls count as equal, a null and a non-null count as
		/// different, and value types are compared by their Equals.
		/// </summary>
		private void CheckIfDifferent<T>(T oldValue, T newValue, CellFormatValue property, Action< CellFormatValue> onDifferent)
		{
			if (!object.Equals(newValue, oldValue))
			{
				onDifferent.Invoke(property);
			}
		}

		/// <summary>
		/// Reports the flag of each of the seventeen non-border properties whose old and new values
		/// differ; horizontal alignment is reported as the Alignment flag. Borders and merging are
		/// not checked here.
		/// </summary>
		private void CheckWhatChanged(Action<CellFormatValue> ifChanged)
		{
			FormatCellsDialogData o = this.OldData;
			FormatCellsDialogData n = this.NewData;

			this.CheckIfDifferent(o.Fill, n.Fill, CellFormatValue.Fill, ifChanged);
			this.CheckIfDifferent(o.FontBold, n.FontBold, CellFormatValue.FontBold, ifChanged);
			this.CheckIfDifferent(o.FontColorInfo, n.FontColorInfo, CellFormatValue.FontColorInfo, ifChanged);
			this.CheckIfDifferent(o.FontHeight, n.FontHeight, CellFormatValue.FontHeight, ifChanged);
			this.CheckIfDifferent(o.FontItalic, n.FontItalic, CellFormatValue.FontItalic, ifChanged);
			this.CheckIfDifferent(o.FontName, n.FontName, CellFormatValue.FontName, ifChanged);
			this.CheckIfDifferent(o.FontStrikeout, n.FontStrikeout, CellFormatValue.FontStrikeout, ifChanged);
			this.CheckIfDifferent(o.FontSuperscriptSubscriptStyle, n.FontSuperscriptSubscriptStyle, CellFormatValue.FontSuperscriptSubscriptStyle, ifChanged);
			this.CheckIfDifferent(o.FontUnderlineStyle, n.FontUnderlineStyle, CellFormatValue.FontUnderlineStyle, ifChanged);
			this.CheckIfDifferent(o.FormatString, n.FormatString, CellFormatValue.FormatString, ifChanged);
			this.CheckIfDifferent(o.HorizontalAlignment, n.HorizontalAlignment, CellFormatValue.Alignment, ifChanged);
			this.CheckIfDifferent(o.Indent, n.Indent, CellFormatValue.Indent, ifChanged);
			this.CheckIfDifferent(o.Locked, n.Locked, CellFormatValue.Locked, ifChanged);
			this.CheckIfDifferent(o.Rotation, n.Rotation, CellFormatValue.Rotation, ifChanged);
			this.CheckIfDifferent(o.ShrinkToFit, n.ShrinkToFit, CellFormatValue.ShrinkToFit, ifChanged);
			this.CheckIfDifferent(o.VerticalAlignment, n.VerticalAlignment, CellFormatValue.VerticalAlignment, ifChanged);
			this.CheckIfDifferent(o.WrapText, n.WrapText, CellFormatValue.WrapText, ifChanged);
	   }

		/// <summary>
		/// Returns the flags of every border in NewData whose color and style equal the given pair,
		/// including sides that did not change. For each match it copies the new values into
		/// OldData, which is the step that lets SetBorderIfDifferent skip sides already covered.
		/// </summary>
		private SpreadsheetCellRangeBorders GetBordersToSet(WorkbookColorInfo color, CellBorderLineStyle style)
		{
			FormatCellsDialogData n = this.NewData;
			FormatCellsDialogData o = this.OldData;

			// Starts with no flags; if nothing matches, the empty value is returned.
			SpreadsheetCellRangeBorders flag = (SpreadsheetCellRangeBorders)0;
			if (n.BottomBorderColorInfo == color && n.BottomBorderStyle == style)
			{
				o.BottomBorderStyle = n.BottomBorderStyle;
				o.BottomBorderColorInfo = n.BottomBorderColorInfo;
				flag |= SpreadsheetCellRangeBorders.BottomBorder;
			}
			if (n.TopBorderColorInfo == color && n.TopBorderStyle == style)
			{
				o.TopBorderStyle = n.TopBorderStyle;
				o.TopBorderColorInfo = n.TopBorderColorInfo;
				flag |= SpreadsheetCellRangeBorders.TopBorder;
			}
			if (n.LeftBorderColorInfo == color && n.LeftBorderStyle == style)
			{
				o.LeftBorderStyle = n.LeftBorderStyle;
				o.LeftBorderColorInfo = n.LeftBorderColorInfo;
				flag |= SpreadsheetCellRangeBorders.LeftBorder;
			}
			if (n.RightBorderColorInfo == color && n.RightBorderStyle == style)
			{
				o.RightBorderStyle = n.RightBorderStyle;
				o.RightBorderColorInfo = n.RightBorderColorInfo;
				flag |= SpreadsheetCellRangeBorders.RightBorder;
			}
			if (n.InsideHorizontalBorderColorInfo == color && n.InsideHorizontalBorderStyle == style)
			{
				o.InsideHorizontalBorderStyle = n.InsideHorizontalBorderStyle;
				o.InsideHorizontalBorderColorInfo = n.InsideHorizontalBorderColorInfo;
				flag |= SpreadsheetCellRangeBorders.InsideHorizontal;
			}
			if (n.InsideVerticalBorderColorInfo == color && n.InsideVerticalBorderStyle == style)
			{
				o.InsideVerticalBorderStyle = n.InsideVerticalBorderStyle;
				o.InsideVerticalBorderColorInfo = n.InsideVerticalBorderColorInfo;
				flag |= SpreadsheetCellRangeBorders.InsideVertical;
			}
			// Diagonals match only when a direction is set, and the result can include both
			// DiagonalDown and DiagonalUp when NewData has both bits.
			if (n.DiagonalBorders != DiagonalBorders.Default && n.DiagonalBorderColorInfo == color && n.DiagonalBorderStyle == style)
			{
				o.DiagonalBorderColorInfo = n.DiagonalBorderColorInfo;
				o.DiagonalBorderStyle = n.DiagonalBorderStyle;
				if (DiagonalBorders.DiagonalDown == (n.DiagonalBorders & DiagonalBorders.DiagonalDown))
				{
					flag |= SpreadsheetCellRangeBorders.DiagonalDown;
				}
				if (DiagonalBorders.DiagonalUp == (n.DiagonalBorders & DiagonalBorders.DiagonalUp))
				{
					flag |= SpreadsheetCellRangeBorders.DiagonalUp;
				}
			}
			return flag;
		}

		/// <summary>
		/// A side counts as changed if either its color or its style differs; that side's new pair
		/// then decides which sides go into the same SetBorders call.
		/// </summary>
		private void SetBorderIfDifferent(WorkbookColorInfo oldColor, CellBorderLineStyle oldStyle, WorkbookColorInfo newColor, CellBorderLineStyle newStyle)
		{
			if (oldColor != newColor || oldStyle != newStyle)
			{
				SpreadsheetCellRangeBorders borders =
					this.GetBordersToSet(newColor, newStyle);

				this.Manager.SetBorders(this.Ranges, borders, newColor, newStyle);
			}
		}

		/// <summary>
		/// Sends one typed SetCellFormatting call for a single property, and only when
		/// object.Equals reports a difference.
		/// </summary>
		private void SetIfDifferent<T >(T oldValue, T newValue, CellFormatValue property, Action<WorksheetCellFormatProxy, T> setter)
		{
			if (!object.Equals(newValue, oldValue))
			{
				this.Manager.SetCellFormatting<T >(
					newValue, setter, this.Ranges, property, false);
			}
		}

		/// <summary>
		/// Copies onto the given font each font property whose old and new values differ, compared
		/// with their != operators. Unchanged values are left as the font has them, so this relies
		/// only on the two snapshots and not on the ranges or the manager.
		/// </summary>
		internal static void ApplyFontChanges(IWorkbookFont font, FormatCellsDialogData oldData,  FormatCellsDialogData newData)
		{
			if (oldData.FontBold != newData.FontBold)
			{
				font.Bold = newData.FontBold;
			}
			if (oldData.FontColorInfo != newData.FontColorInfo)
			{
				font.ColorInfo = newData.FontColorInfo;
			}
			if (oldData.FontHeight != newData.FontHeight)
			{
				font.Height = newData.FontHeight;
			}
			if (oldData.FontItalic != newData.FontItalic)
			{
				font.Italic = newData.FontItalic;
			}
			if (oldData.FontName != newData.FontName)
			{
				font.Name = newData.FontName;
			}
			if (oldData.FontStrikeout != newData.FontStrikeout)
			{
				font.Strikeout = newData.FontStrikeout;
			}
			if (oldData.FontSuperscriptSubscriptStyle != newData.FontSuperscriptSubscriptStyle)
			{
				font.SuperscriptSubscriptStyle = newData.FontSuperscriptSubscriptStyle;
			}
			if (oldData.FontUnderlineStyle != newData.FontUnderlineStyle)
			{
				font.UnderlineStyle = newData.FontUnderlineStyle;
			}
		}
	}
}
