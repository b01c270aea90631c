using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;

using Infragistics.Controls.Schedules;
using Infragistics.Collections;

namespace Infragistics.Controls.Schedules.Primitives 
{
    /// <summary>
    /// Presents the duration for a project using the appropriate formatting.
    /// </summary>
    [DesignTimeVisible(false)]
	public class ProjectDurationPresenter : Control, IPropertyChangeListener, ITypedPropertyChangeListener<object, string>
    {
		#region Constructor
		/// <summary>
		/// Static constructor.
		/// </summary>
		static ProjectDurationPresenter()
		{
			DurationProperty = DependencyPropertyUtilities.Register("Duration",
				typeof(ProjectDuration), typeof(ProjectDurationPresenter),
				DependencyPropertyUtilities.CreateMetadata(default(ProjectDuration), OnDurationChanged));

			StringFormatProperty = DependencyPropertyUtilities.Register("StringFormat",
				typeof(string), typeof(ProjectDurationPresenter),
				DependencyPropertyUtilities.CreateMetadata("0.##", OnStringFormatChanged));

			FormattedTextPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("FormattedText",
				typeof(string), typeof(ProjectDurationPresenter),
				null, null);

			// The public identifier is taken from the private key, so outside code can read
			// FormattedText but only this class can set it.
			FormattedTextProperty = FormattedTextPropertyKey.DependencyProperty;

			ProjectProperty = DependencyPropertyUtilities.Register("Project",
				typeof(Project), typeof(ProjectDurationPresenter),
				DependencyPropertyUtilities.CreateMetadata(null, OnProjectChanged));


			FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(ProjectDurationPresenter), new FrameworkPropertyMetadata(typeof(ProjectDurationPresenter)));
		}
		#endregion //Constructor
		#region Private Members

		/// <summary>
		/// This starts as true so the first measure or ToString call formats the text even if no
		/// property ever changes.
		/// </summary>
		private bool _recalculateText = true;

		#endregion //Private Members

		#region Base class overrides

		#region MeasureOverride
		/// <summary>
		/// Returns the desired size of the element.
		/// </summary>
		/// <param name="availableSize">The available size to be used when measuring the element.</param>
		/// <returns>The measured desired size.</returns>
		protected override Size MeasureOverride(Size availableSize)
		{
			// If we are not re-measuring the text here, we will be returning
			// a potentially incorrect desired size.
			//
			this.VerifyFormattedText();

			return base.MeasureOverride(availableSize);
		}
		#endregion //MeasureOverride

		#region ToString
		/// <summary>
		/// Returns a string representation of the object.
		/// </summary>
		/// <returns>The formatted text for the duration</returns>
		public override string ToString()
		{
			// ToString can be called before any layout pass, so the text is brought up to date
			// here first.
			this.VerifyFormattedText();
			return this.FormattedText;
		}
		#endregion //ToString

		#endregion //Base class overrides

		#region Properties

		#region Duration

		/// <summary>
		/// Identifies the <see cref="Duration"/> dependency property
		/// </summary>
        public static readonly DependencyProperty DurationProperty;

		private static void OnDurationChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			((ProjectDurationPresenter)d).InvalidateDurationInfo();
		}

		/// <summary>
		/// Gets or sets the duration to be formatted.
		/// </summary>
        public ProjectDuration Duration
		{
			get
			{
                return (ProjectDuration)this.GetValue(DurationProperty);
			}
			set
			{
				this.SetValue(DurationProperty, value);
			}
		}

		#endregion //Duration

		#region FormattedText

		private static readonly DependencyPropertyKey FormattedTextPropertyKey;

		/// <summary>
		/// Identifies the <see cref="FormattedText"/> dependency property
		/// </summary>
		public static readonly DependencyProperty FormattedTextProperty;

		/// <summary>
		/// Returns the formatted text for the duration.
		/// </summary>
		/// <seealso cref="FormattedTextProperty"/>
		public string FormattedText
		{
			get
			{
				return (string)this.GetValue(ProjectDurationPresenter.FormattedTextProperty);
			}
			private set
			{
				this.SetValue(ProjectDurationPresenter.FormattedTextPropertyKey, value);
			}
		}
		#endregion //FormattedText
		
		#region Project

		/// <summary>
		/// Identifies the <see cref="Project"/> dependency property
		/// </summary>
		public static readonly DependencyProperty ProjectProperty;

		private static void OnProjectChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			var dpp = (ProjectDurationPresenter)d;

			var oldProject = e.OldValue as Project;
			var newProject = e.NewValue as Project;

			// The presenter detaches from the old project before attaching to the new one, so it
			// never keeps receiving notifications from a project it no longer shows.
			if (oldProject != null)
			{
				ScheduleUtilities.RemoveListener(oldProject, dpp);
			}

			if (newProject != null)
			{
				ScheduleUtilities.AddListener(newProject, dpp, true);
			}

			// This runs even when the new project is null, so the text falls back to the default
			// working-time values.
			dpp.InvalidateDurationInfo();
		}

		/// <summary>
        /// Returns/sets a reference to the <see cref="Project"/> for which the duration will be formatted.
		/// </summary>
		/// <seealso cref="ProjectProperty"/>
        public Project Project
		{
			get
			{
                return (Project)this.GetValue(ProjectDurationPresenter.ProjectProperty);
			}
			set
			{
                this.SetValue(ProjectDurationPresenter.ProjectProperty, value);
			}
		}
		#endregion //Project
		
		#region StringFormat

		/// <summary>
		/// Identifies the <see cref="StringFormat"/> dependency property
		/// </summary>
        public static readonly DependencyProperty StringFormatProperty;

		private static void OnStringFormatChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			((ProjectDurationPresenter)d).InvalidateDurationInfo();
		}

		/// <summary>
		/// Returns/sets the string that will be used for the Duration.TimeCount in formatting.
		/// </summary>
		/// <seealso cref="StringFormatProperty"/>
		public string StringFormat
		{
			get
			{
				return (string)this.GetValue(ProjectDurationPresenter.StringFormatProperty);
			}
			set
			{
				this.SetValue(ProjectDurationPresenter.StringFormatProperty, value);
			}
		}
		#endregion //StringFormat
		#endregion //Properties

		#region Methods

		#region InvalidateDurationInfo
		private void InvalidateDurationInfo()
		{
			// Setting the flag alone would not refresh the display. Measure invalidation makes
			// MeasureOverride run, and that call rebuilds the text.
			_recalculateText = true;
			this.InvalidateMeasure();
		}
		#endregion //InvalidateDurationInfo

		#region VerifyFormattedText
		private void VerifyFormattedText()
		{
			// This is a cheap no-op while nothing relevant has changed, so measure and ToString
			// can both call it freely.
			if (!_recalculateText)
				return;

			var dur = this.Duration;
			var project = this.Project;
			string format = this.StringFormat;
			ProjectSettings settings = project != null ? project.SettingsResolved : null;

			// Ensure this is set to false before we re-measure otherwise the measuring we do within
			// ProjectDurationConverter.ToString might result indirectly to calls to VerifyFormattedText.
			_recalculateText = false;

			string text;

			if (null == settings)
			{
				// With no project or no resolved settings, these fallbacks take the place of
				// MinutesPerDay, MinutesPerWeek and DaysPerMonth: 480 minutes is an 8-hour day,
				// and 2400 minutes is five such days per week.
				text = ProjectDurationConverter.ToString(dur,
					format,
					System.Globalization.CultureInfo.CurrentCulture,
					480,
					2400,
					20,
					ProjectDurationFormat.Days);
			}
			else
			{
				// The working-time values come from SettingsResolved, so a change to any of them
				// must reach InvalidateDurationInfo through the listener below, or the text stays
				// stale.
				text = ProjectDurationConverter.ToString(dur,
					format,
					System.Globalization.CultureInfo.CurrentCulture,
					settings.MinutesPerDay,
					settings.MinutesPerWeek,
					settings.DaysPerMonth,
					settings.DurationFormat);
			}

			// The text is cached in a read-only dependency property and is recomputed only after
			// InvalidateDurationInfo sets the flag again.
			FormattedText = text;
		}
		#endregion //VerifyFormattedText

		#endregion //Methods

		#region ITypedPropertyChangeListener<object,string> Members

		/// <summary>
		/// The presenter is registered as a listener on the Project only. Changes to the settings
		/// object are expected here only as far as AddListener forwards them, which this method
		/// does not control. Property names are compared as exact strings, so renaming a settings
		/// property silently stops invalidation.
		/// </summary>
		void ITypedPropertyChangeListener<object, string>.OnPropertyValueChanged(object dataItem, string property, object extraInfo)
		{
			if (dataItem is Project)
			{
				if (property == "SettingsResolved")
				{
					this.InvalidateDurationInfo();
					return;
				}
			}
			else if (dataItem is ProjectSettings)
			{
				// Only the four values passed to the converter trigger a re-format. Other settings
				// changes are ignored.
				if (property == "MinutesPerDay" || property == "MinutesPerWeek" || property == "DaysPerMonth" || property == "DurationFormat")
				{
					this.InvalidateDurationInfo();
					return;
				}
			}
		}

		#endregion
	}

}
