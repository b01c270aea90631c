/*
 * Abstract base for element view models that tell bound views when a property changes. Subclasses
 * supply the parent impression, content type and resolved position, while the base stores
 * selection and measured size. Each setter passes its new value to ChangePropertyValue, which
 * stores it only if it differs and reports whether it did. The setter then raises PropertyChanged
 * with its own name.
 */
using System;

namespace Tortenix.Xperios.ClientServices.TortenixImpressions
{
    public abstract class ElementViewModel : IElementViewModel, System.ComponentModel.INotifyPropertyChanged
    {

        public abstract IImpressionViewModel ParentImpressionViewModel { get; }
        public abstract ContentTypeEnum ContentType { get; }

        public abstract bool isContentType { get; }

        public abstract double ResolvedTop { get; }

        public abstract double ResolvedLeft { get; }

        private bool isSelected;
        public bool IsSelected { 
            get { return isSelected; } 
            set {
                // No name is passed, so ChangePropertyValue raises nothing itself and the event
                // fires once, only on a real change.
                if (ChangePropertyValue<bool>(ref isSelected, value))
                {
                    RaisePropertyChanged("IsSelected");
                }
            }
        }


        private double actualWidth;
        public double ActualWidth
        {
            get { return actualWidth; }
            set
            {
                if (ChangePropertyValue<double>(ref actualWidth, value))
                {
                    RaisePropertyChanged("ActualWidth");
                }
            }
        }

        private double actualHeight;
        public virtual double ActualHeight
        {
            get { return actualHeight; }
            set
            {
                if (ChangePropertyValue<double>(ref actualHeight, value))
                {
                    RaisePropertyChanged("ActualHeight");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler? PropertyChanged;

        public virtual bool ChangePropertyValue<t>(ref t LocalStore, t Value, string PropertyName = "")
        {
            t tmp = Value;
            // A null store always counts as changed. For doubles, setting 2.0 over 2.0 fails
            // Equals, returns false and raises nothing.
            if (LocalStore == null || !LocalStore.Equals(tmp))
            {
                LocalStore = tmp;
                // With the default empty name the caller must raise the event. A setter that
                // passes a name and also raises would fire twice.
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
            // Raising is skipped while nothing has subscribed.
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(PropertyName));
            }
        }


    }
}
