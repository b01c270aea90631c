/*
 * Declares two contracts for supplying toolbar actions and handling tool commands: one targets a
 * SeriesViewer, the other a DomainChart, adding a settable command-state callback and a
 * property-change hook.
 */
using Infragistics.Controls.Toolbar;
using System;

namespace Infragistics.Controls.Charts
{
	internal interface IDataChartToolbarProvider
	{
		object Container
		{
			get;
			set;
		}

		ToolActionInfo[] GetDesiredToolbarActions();

		void OnToolCommandExecuting(SeriesViewer target, ToolCommand command);
	}

	internal interface IDomainChartToolbarProvider 
	{

		object Container
		{
			get;
			set;
		}

		Action<ToolCommandStateChanged> CommandChanged { get; set; }
				
		/// <summary>
		/// Unlike the SeriesViewer variant, this receives an existing action array along with the
		/// target.
		/// </summary>
		ToolActionInfo[] GetDesiredToolbarActions(DomainChart target, ToolActionInfo[] infos);

		void OnToolCommandExecuting(DomainChart target, ToolCommand command);

		void OnTargetPropertyChanged(DomainChart target, string propertyName, object oldValue, object newValue);
	}
}
