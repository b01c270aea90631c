using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Controls.Schedules.Primitives
{
	/// <summary>
	/// An element that can be used to present a date and time and an optional adjustment amount.
	/// </summary>
	[DesignTimeVisible(false)]
	public class ProjectDatePresenter : Control
	{
        #region Dependency Properties

        #region DateTime

        /// <summary>
        /// Starts true so the first measure or ToString computes the text. InvalidateTimeInfo sets
        /// the flag and VerifyFormattedText clears it.
        /// </summary>
        private bool _recalculateText = true;
        
        /// <summary>
        /// Identifies the <see cref="DateTime"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty DateTimeProperty =
			DependencyPropertyUtilities.Register("DateTime",
				typeof(System.DateTime?),
				typeof(ProjectDatePresenter),
				DependencyPropertyUtilities.CreateMetadata(
					null,
					OnDateTimeChanged
				)
			);

		/// <summary>
		/// Every input change only flags and invalidates measure. The actual work is deferred to
		/// the next measure or ToString.
		/// </summary>
		private static void OnDateTimeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
            ((ProjectDatePresenter) d).InvalidateTimeInfo();
		}
        #endregion //DateTime

        #region DateTimeAdjustment

        /// <summary>
        /// Identifies the <see cref="DateTimeAdjustment"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty DateTimeAdjustmentProperty =
			DependencyPropertyUtilities.Register("DateTimeAdjustment",
				typeof(ProjectDuration?),
				typeof(ProjectDatePresenter),
				DependencyPropertyUtilities.CreateMetadata(
					null,
					OnDateTimeAdjustmentChanged
				)
			);

		private static void OnDateTimeAdjustmentChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
            ((ProjectDatePresenter)d).InvalidateTimeInfo();
		}
        #endregion //DateTimeAdjustment

        #region StringFormat

        /// <summary>
        /// Identifies the <see cref="StringFormat"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty StringFormatProperty =
			DependencyPropertyUtilities.Register("StringFormat",
				typeof(string),
				typeof(ProjectDatePresenter),
				DependencyPropertyUtilities.CreateMetadata(
                    "g",
					OnStringFormatChanged
				)
			);

		private static void OnStringFormatChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
            ((ProjectDatePresenter)d).InvalidateTimeInfo();
		}
        #endregion //StringFormat

        #region FormattedText

        /// <summary>
        /// Read-only, so only VerifyFormattedText writes it. It is null while DateTime is null.
        /// </summary>
        private static readonly DependencyPropertyKey FormattedTextPropertyKey =
            DependencyPropertyUtilities.RegisterReadOnly("FormattedText",
            typeof(string),
            typeof(ProjectDatePresenter),
            null,
            null);

        /// <summary>
        /// Identifies the <see cref="FormattedText"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty FormattedTextProperty =
            FormattedTextPropertyKey.DependencyProperty;

        /// <summary>
        /// The resulting text based on the <see cref="DateTimeAdjustment"/> and <see cref="DateTime"/>.
        /// </summary>
        /// <seealso cref="FormattedTextProperty"/>
        public string FormattedText
        {
            get { return (string)this.GetValue(FormattedTextProperty); }
            private set { this.SetValue(FormattedTextPropertyKey, value); }
        }
        #endregion //FormattedText

        #region LocalDateTime

        /// <summary>
        /// Its change callback also flags recalculation. VerifyFormattedText clears the flag only
        /// after setting this value, which discards that flag.
        /// </summary>
        private static readonly DependencyPropertyKey LocalDateTimePropertyKey =
            DependencyPropertyUtilities.RegisterReadOnly("LocalDateTime",
            typeof(System.DateTime?),
            typeof(ProjectDatePresenter),
            null,
            new PropertyChangedCallback(OnLocalDateTimeChanged));

        /// <summary>
        /// Identifies the <see cref="LocalDateTime"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty LocalDateTimeProperty =
            LocalDateTimePropertyKey.DependencyProperty;

		private static void OnLocalDateTimeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
            ((ProjectDatePresenter)d).InvalidateTimeInfo();
		}
        #endregion //LocalDateTime

        #region LocalToken

        /// <summary>
        /// Identifies the <see cref="LocalToken"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty LocalTokenProperty =
            DependencyPropertyUtilities.Register("LocalToken", 
            typeof(TimeZoneToken), 
            typeof(ProjectDatePresenter), 
            DependencyPropertyUtilities.CreateMetadata(null, OnLocalTokenChanged)
            );

		private static void OnLocalTokenChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
            ((ProjectDatePresenter)d).InvalidateTimeInfo();
		}
        #endregion //LocalToken

        #region Task

        /// <summary>
        /// Identifies the <see cref="Task"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty TaskProperty =
            DependencyPropertyUtilities.Register("Task", 
            typeof(IProjectTask), 
            typeof(ProjectDatePresenter), 
            DependencyPropertyUtilities.CreateMetadata(null, OnTaskChanged)
            );

        private static void OnTaskChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((ProjectDatePresenter)d).InvalidateTimeInfo();
        }
        #endregion //Task

        #endregion //Dependency Properties

        #region Constructor
        static ProjectDatePresenter()
        {
            FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(ProjectDatePresenter), new FrameworkPropertyMetadata(typeof(ProjectDatePresenter)));
        }

        /// <summary>
        /// Initializes a new <see cref="ProjectDatePresenter"/>
        /// </summary>
        public ProjectDatePresenter()
        {
        }
        #endregion //Constructor

        #region Base class overrides

        #region MeasureOverride
        /// <summary>
        /// Provides the behavior for the Measure pass of Silverlight layout. Classes can override this method to define their own Measure pass behavior.
        /// </summary>
        /// <param name="availableSize">The available size that was given by the parent layout system.</param>
        /// <returns>
        /// The size that this object determines it needs during layout, based on its calculations of child object 
        /// allotted sizes.
        /// </returns>
        protected override Size MeasureOverride(Size availableSize)
        {
            // The text is brought up to date before the base measure, so the template measures the
            // current FormattedText.
            this.VerifyFormattedText();

            return base.MeasureOverride(availableSize);
        }
        #endregion //MeasureOverride	
    
        #region ToString

        /// <summary>
        /// Overridden.  Returns a <see cref="string"/> that represents the current <see cref="Obect"/>
        /// </summary>
        public override string ToString()
        {
            // Forces computation, so the text is current even if no layout pass has run.
            this.VerifyFormattedText();

            return this.FormattedText;
        }
        #endregion //ToString		
    
        #endregion //Base class overrides

        #region Properties

        #region Public Properties

        #region DateTime
        /// <summary>
        /// The <see cref="System.DateTime"/> represented. Note this date does not include any adjustments.
        /// </summary>
        /// <seealso cref="DateTimeProperty"/>
        /// <seealso cref="DateTimeAdjustmentProperty"/>
        public System.DateTime? DateTime
        {
            get { return (System.DateTime?)this.GetValue(DateTimeProperty); }
            set { this.SetValue(DateTimeProperty, value); }
        }
        #endregion //DateTime

        #region DateTimeAdjustment
        /// <summary>
        /// The adjustment to apply to the represented date time after calculating the non-working time based on the <see cref="LocalToken"/> and <see cref="Task"/>.
        /// </summary>
        /// <seealso cref="DateTimeAdjustmentProperty"/>
        /// <seealso cref="DateTimeProperty"/>
        public ProjectDuration? DateTimeAdjustment
        {
            get { return (ProjectDuration?)this.GetValue(DateTimeAdjustmentProperty); }
            set { this.SetValue(DateTimeAdjustmentProperty, value); }
        }
        #endregion //DateTimeAdjustment

        #region StringFormat

        /// <summary>
        /// The format string used to when generating the date and time <see cref="string"/> used with the <see cref="DateTime"/> and <see cref="DateTimeAdjustment"/>.
        /// </summary>
        /// <seealso cref="StringFormatProperty"/>
        public string StringFormat
        {
            get { return (string)this.GetValue(StringFormatProperty); }
            set { this.SetValue(StringFormatProperty, value); }
        }
        #endregion //StringFormat
        
        #region LocalDateTime

        /// <summary>
        /// Indicates the effective date and time after the token and adjustment have been applied.
        /// </summary>
        /// <seealso cref="LocalDateTimeProperty"/>
        /// <seealso cref="DateTimeProperty"/>
        /// <seealso cref="DateTimeAdjustmentProperty"/>
        /// <seealso cref="LocalTokenProperty"/>
        /// <seealso cref="TaskProperty"/>
        public System.DateTime? LocalDateTime
        {
            get { return (System.DateTime?)this.GetValue(LocalDateTimeProperty); }
            private set { this.SetValue(LocalDateTimePropertyKey, value); }
        }
        #endregion //LocalDateTime

        #region LocalToken

        /// <summary>
        /// Returns or sets the token representing the time zone being used to display the local time.
        /// </summary>
        /// <remarks>
        /// <p class="body">The value of this property can be used to determine the effective working time for displaying this value on the client. 
        /// </p>
        /// <p class="note"><b>Note: </b>while this information is used for the local time, the underlying calculations are always performed in the UTC time.
        /// </p><p class="note"><b>Note: </b>
        /// If a <see cref="Task"/> is specified the <see cref="IriTimeZoneInfoProvider.LocalToken"/> of the <see cref="IriTimeZoneInfoProvider"/> assigned through the <see cref="Project.TimeZoneInfoProvider"/> will be used.
        /// </p>
        /// </remarks>
        /// <value>The <see cref="TimeZoneToken"/> to use for determining the local time.</value>
        /// <seealso cref="LocalTokenProperty"/>
        /// <seealso cref="StandardTimeZoneTokens"/>
        /// <seealso cref="TimeZoneToken"/>
        /// <seealso cref="TimeZoneToken.Windows"/>
        /// <seealso cref="TimeZoneToken.Iana"/>
		public TimeZoneToken LocalToken
		{
			get { return (TimeZoneToken)this.GetValue(LocalTokenProperty); }
			set { this.SetValue(LocalTokenProperty, value); }
        }
        #endregion //LocalToken	
        
        #region Task

        /// <summary>
        /// The task associated with the <see cref="DateTime"/> and <see cref="DateTimeAdjustment"/>.
        /// </summary>
        /// <seealso cref="TaskProperty"/>
        public IProjectTask Task
        {
            get { return (IProjectTask)this.GetValue(TaskProperty); }
            set { this.SetValue(TaskProperty, value); }
        }
        #endregion //Task
        
        #endregion //Public Properties

        #endregion //Properties

        #region Methods

        #region Private Methods

        #region InvalidateTimeInfo
        private void InvalidateTimeInfo()
        {
            _recalculateText = true;
            this.InvalidateMeasure();
        }
        #endregion //InvalidateTimeInfo

        #region VerifyFormattedText
        /// <summary>
        /// Recomputes LocalDateTime and FormattedText only when an input changed since the last
        /// run.
        /// </summary>
        private void VerifyFormattedText()
        {
            if (_recalculateText)
            {
                // DateTime is taken to be in UTC and converted to local time below.
                System.DateTime? utcDateTime = this.DateTime;

                // A null date returns both outputs to their null defaults.
                if (utcDateTime == null)
                {
                    this.ClearValue(LocalDateTimePropertyKey);
                    this.ClearValue(FormattedTextPropertyKey);
                }
                else
                {
                    IProjectTask task = this.Task;
                    Project project = task != null ? task.Project : null;
                    // Token precedence: the project's resolved provider token first, then an
                    // explicit LocalToken, then the system local time zone. A task without a project
                    // gives no project token.
                    TimeZoneToken localToken = (project != null ? project.TimeZoneInfoProviderResolved.LocalToken : null) ?? this.LocalToken;
                    ProjectDuration? adjustment = this.DateTimeAdjustment;

                    System.DateTime utcDate = utcDateTime.Value;
                    // Without a token, DateTime.ToLocalTime is used. It treats a value of kind
                    // Unspecified as UTC and returns a value of kind Local unchanged.
                    System.DateTime convertedDate = localToken == null ? utcDate.ToLocalTime() : localToken.ConvertFromUtc(utcDate);

                    if (adjustment != null)
                    {
                        ProjectDuration localAdjustment = adjustment.Value;
                        // With both a project and a task, the duration is added through the
                        // project's DateCalculator for that task, not as elapsed time. It is
                        // applied to the already converted local date.
                        if (project != null && task != null)
                        {
                            convertedDate = project.DateCalculator.Add(convertedDate, adjustment, task, true, false).Value;                            
                        }
                        else
                        {
                            // Without a project or task, the duration is added as elapsed time.
                            // For example, Friday 17:00 plus 16 hours gives Saturday 09:00, with
                            // no skipping of non-working time.
                            convertedDate = convertedDate.Add(adjustment.Value.Duration);
                        }
                    }

                    this.LocalDateTime = convertedDate;
                    // Formatted with the current culture. The default "g" gives the short date and
                    // short time.
                    this.FormattedText = convertedDate.ToString(this.StringFormat);
                }

                // This must stay after the property sets above. Setting LocalDateTime raises a
                // callback that flags recalculation again, and clearing last discards that flag.
                _recalculateText = false;
            }
        }
        #endregion //VerifyFormattedText

        #endregion //Private Methods

        #endregion //Methods
    }
}
