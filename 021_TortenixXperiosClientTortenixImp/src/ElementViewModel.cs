/*
 * Shared base for impression elements, both columns and content: it supplies selection state,
 * measured width and height with change notification, and a change-check helper that setters call.
 * Subclasses supply the parent impression, content type and resolved top and left position, which
 * the impression uses for selection and placement.
 */
using Tortenix.Xperios.Client.TortenixImpressions;
using System.ComponentModel;

namespace Tortenix.Xperios.Client.TortenixImpressions
{
    /// <summary>
    /// This is a rich model, having attributes and methods that manipulate and access the data inside
    /// </summary>
    public abstract class ElementViewModel : IElementViewModel, INotifyPropertyChanged
    {
        #region Properties
        #region Abstract Properties
        public abstract IImpressionViewModel ParentImpressionViewModel { get; }
        public abstract ContentTypeEnum ContentType { get; }
        public abstract bool isContentType { get; }
        #endregion
        #region UI Properties

        private bool isSelected;
        public bool IsSelected { 
            get 
            {
                return isSelected;
            }
            set
            { 
                if (ChangePropertyValue(ref isSelected, value))
                    RaisePropertyChanged(nameof(IsSelected));
            } 
        }


        private double actualWidth;
        public double ActualWidth
        {
            get
            {
                return actualWidth;
            }
            set
            {
                if (ChangePropertyValue(ref actualWidth, value))
                    RaisePropertyChanged(nameof(ActualWidth));
            }
        }
        private double actualHeight;
        /// <summary>
        /// Virtual so a subclass can keep its own height store; ImageViewModel overrides it with a
        /// separate field.
        /// </summary>
        public virtual double ActualHeight
        {
            get
            {
                return actualHeight;
            }
            set
            {
                if (ChangePropertyValue(ref actualHeight, value))
                    RaisePropertyChanged(nameof(ActualHeight));
            }
        }
        #endregion
        #endregion


        #region Events
        public event PropertyChangedEventHandler? PropertyChanged;
        #endregion

        #region Handling
        /// <summary>
        /// Stores Value and returns true when the stored value is null or differs by Equals;
        /// otherwise it leaves the store alone and returns false. A null store always counts as a
        /// change, even when the new value is also null. The event is raised here only when
        /// PropertyName is given; the setters in these classes pass none and raise it themselves.
        /// </summary>
        public virtual bool ChangePropertyValue<T>(ref T LocalStore, T Value, string PropertyName = "")
        {
            T NewValue = Value;

            if (LocalStore == null || !Equals(LocalStore, NewValue))
            {
                LocalStore = NewValue;

                if (PropertyName != "")
                {
                    RaisePropertyChanged(PropertyName);
                }

                return true;
            }

            return false;
        }

        public void RaisePropertyChanged(string PropertyName)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(PropertyName));
        }

        #endregion

        #region Measurement
        #region Resolved
        abstract public double ResolvedTop { get; }
        abstract public double ResolvedLeft { get; }

        #endregion
        #endregion
    }
}
