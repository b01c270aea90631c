/*
 * Command source that turns its CommandType into a command object for the pivot grid. Each
 * resolution with a listed type builds a new command instance, so no command state carries over
 * between resolutions.
 */
using Infragistics.Controls.Grids.Primitives;
using Infragistics.DragDrop;
using Infragistics.Olap;
using Infragistics.Olap.Data;
using System;
using System.Windows;
using System.Windows.Input;

namespace Infragistics.Controls.Grids
{
    #region Command Source

    public class XamPivotGridCommandSource : CommandSource
	{
		#region Action

		/// <summary>
		/// Plain auto-property with no change notification; it is read only when ResolveCommand
		/// runs.
		/// </summary>
		public PivotGridCommandType CommandType
		{
			get;
			set;
		}

		protected override ICommand ResolveCommand()
		{

			var commandType = this.CommandType;

			switch (commandType)
			{
				
				// NeedChangeSource resolves to a command that runs only the base command behavior.
				case PivotGridCommandType.NeedChangeSource:
                    return new NeedChangeSourceCommand();
                // RefreshGrid respects the view model's DeferredLayoutUpdate flag;
                // RefreshGridImmediately ignores it.
                case PivotGridCommandType.RefreshGrid:
                    return new RefreshGridCommand();
                case PivotGridCommandType.RefreshGridImmediately:
                    return new RefreshGridImmediatelyCommand();
                case PivotGridCommandType.LoadCubes:
                    return new LoadCubesCommand();
                case PivotGridCommandType.PivotGrid:
                    return new PivotGridCommand();
                case PivotGridCommandType.RequestMembers:
                    return new RequestMembersCommand();
                case PivotGridCommandType.PivotChanged:
                    return new PivotChangedCommand();
                case PivotGridCommandType.RemoveFilterCell:
                    return new RemoveFilterCellCommand();
                case PivotGridCommandType.SwitchAxisMember:
                    return new SwitchAxisMemberCommand();
                case PivotGridCommandType.SortAxisMember:
                    return new SortAxisMemberCommand();
                case PivotGridCommandType.HideAxis:
                    return new HideAxisCommand();
				// Any type not listed resolves to no command.
				default:
					return null;
			} 
		}

		#endregion // Action
	}
	#endregion // Command Source
}
