#nullable disable
using System.Windows;
using System.Windows.Controls.Primitives;

namespace Infragistics.Controls.Grids.Primitives
{
	/// <summary>
	/// A class containing attached properties for removing borders from a ButtonBase.
	/// </summary>
	public class BorderButtonBehaviors
	{
		#region Members

		/// <summary>
		/// The attached property for removing the bottom border from a ButtonBase.
		/// </summary>
		public static readonly DependencyProperty BottomBorderVisibilityProperty =
			DependencyProperty.RegisterAttached("BottomBorderVisibility", typeof(Visibility), typeof(BorderButtonBehaviors), new PropertyMetadata(Visibility.Hidden));

		/// <summary>
		/// The attached property for removing the diagonal down border from a ButtonBase.
		/// </summary>
		public static readonly DependencyProperty DiagonalDownBorderVisibilityProperty =
			DependencyProperty.RegisterAttached("DiagonalDownBorderVisibility", typeof(Visibility), typeof(BorderButtonBehaviors), new PropertyMetadata(Visibility.Hidden));

		/// <summary>
		/// The attached property for removing the diagonal up border from a ButtonBase.
		/// </summary>
		public static readonly DependencyProperty DiagonalUpBorderVisibilityProperty =
			DependencyProperty.RegisterAttached("DiagonalUpBorderVisibility", typeof(Visibility), typeof(BorderButtonBehaviors), new PropertyMetadata(Visibility.Hidden));

		/// <summary>
		/// The attached property for removing the horizontal inside border from a ButtonBase.
		/// </summary>
		public static readonly DependencyProperty InsideHorizontalBorderVisibilityProperty =
			DependencyProperty.RegisterAttached("InsideHorizontalBorderVisibility", typeof(Visibility), typeof(BorderButtonBehaviors), new PropertyMetadata(Visibility.Hidden));

		/// <summary>
		/// The attached property for removing the vertical inside border from a ButtonBase.
		/// </summary>
		public static readonly DependencyProperty InsideVerticalBorderVisibilityProperty =
			DependencyProperty.RegisterAttached("InsideVerticalBorderVisibility", typeof(Visibility), typeof(BorderButtonBehaviors), new PropertyMetadata(Visibility.Hidden));

		/// <summary>
		/// The attached property for removing the left border from a ButtonBase.
		/// </summary>
		public static readonly DependencyProperty LeftBorderVisibilityProperty =
			DependencyProperty.RegisterAttached("LeftBorderVisibility", typeof(Visibility), typeof(BorderButtonBehaviors), new PropertyMetadata(Visibility.Hidden));

		/// <summary>
		/// The attached property for removing the right border from a ButtonBase.
		/// </summary>
		public static readonly DependencyProperty RightBorderVisibilityProperty =
			DependencyProperty.RegisterAttached("RightBorderVisibility", typeof(Visibility), typeof(BorderButtonBehaviors), new PropertyMetadata(Visibility.Hidden));

		/// <summary>
		/// The attached property for removing the top border from a ButtonBase.
		/// </summary>
		public static readonly DependencyProperty TopBorderVisibilityProperty =
			DependencyProperty.RegisterAttached("TopBorderVisibility", typeof(Visibility), typeof(BorderButtonBehaviors), new PropertyMetadata(Visibility.Hidden));

		#endregion // Members


		#region Methods

		/// <summary>
		/// Method for setting the <see cref="BottomBorderVisibilityProperty"/> value based on a specified value.
		/// </summary>
		/// <param name="button">The <see cref="ButtonBase"/> object on which to set the value.</param>
		/// <param name="value">The <see cref="Visibility"/> value to be set.</param>
		public static void SetBottomBorderVisibility(ButtonBase button, object value)
		{
			// The value is an object, so any value reaches SetValue, and WPF rejects values that
			// are not a Visibility.
			button.SetValue(BottomBorderVisibilityProperty, value);
		}

		/// <summary>
		/// Method for getting the <see cref="BottomBorderVisibilityProperty"/> value.
		/// </summary>
		/// <param name="button">The <see cref="ButtonBase"/> object from which to get the value.</param>
		/// <returns>Returns the value of the BottomBorderVisibilityProperty property for the specified <see cref="ButtonBase"/> object.</returns>
		public static Visibility GetBottomBorderVisibility(ButtonBase button)
		{
			// The unboxing cast is reliable because the property is registered with type
			// Visibility.
			return (Visibility)button.GetValue(BottomBorderVisibilityProperty);
		}

		/// <summary>
		/// Method for setting the <see cref="DiagonalDownBorderVisibilityProperty"/> value based on a specified value.
		/// </summary>
		/// <param name="button">The <see cref="ButtonBase"/> object on which to set the value.</param>
		/// <param name="value">The <see cref="Visibility"/> value to be set.</param>
		public static void SetDiagonalDownBorderVisibility(ButtonBase button, object value)
		{
			button.SetValue(DiagonalDownBorderVisibilityProperty, value);
		}

		/// <summary>
		/// Method for getting the <see cref="DiagonalDownBorderVisibilityProperty"/> value.
		/// </summary>
		/// <param name="button">The <see cref="ButtonBase"/> object from which to get the value.</param>
		/// <returns>Returns the value of the DiagonalDownBorderVisibilityProperty property for the specified <see cref="ButtonBase"/> object.</returns>
		public static Visibility GetDiagonalDownBorderVisibility(ButtonBase button)
		{
			return (Visibility)button.GetValue(DiagonalDownBorderVisibilityProperty);
		}

		/// <summary>
		/// Method for setting the <see cref="DiagonalUpBorderVisibilityProperty"/> value based on a specified value.
		/// </summary>
		/// <param name="button">The <see cref="ButtonBase"/> object on which to set the value.</param>
		/// <param name="value">The <see cref="Visibility"/> value to be set.</param>
		public static void SetDiagonalUpBorderVisibility(ButtonBase button, object value)
		{
			button.SetValue(DiagonalUpBorderVisibilityProperty, value);
		}

		/// <summary>
		/// Method for getting the <see cref="DiagonalUpBorderVisibilityProperty"/> value.
		/// </summary>
		/// <param name="button">The <see cref="ButtonBase"/> object from which to get the value.</param>
		/// <returns>Returns the value of the DiagonalUpBorderVisibilityProperty property for the specified <see cref="ButtonBase"/> object.</returns>
		public static Visibility GetDiagonalUpBorderVisibility(ButtonBase button)
		{
			return (Visibility)button.GetValue(DiagonalUpBorderVisibilityProperty);
		}

		/// <summary>
		/// Method for setting the <see cref="InsideHorizontalBorderVisibilityProperty"/> value based on a specified value.
		/// </summary>
		/// <param name="button">The <see cref="ButtonBase"/> object on which to set the value.</param>
		/// <param name="value">The <see cref="Visibility"/> value to be set.</param>
		public static void SetInsideHorizontalBorderVisibility(ButtonBase button, object value)
		{
			button.SetValue(InsideHorizontalBorderVisibilityProperty, value);
		}

		/// <summary>
		/// Method for getting the <see cref="InsideHorizontalBorderVisibilityProperty"/> value.
		/// </summary>
		/// <param name="button">The <see cref="ButtonBase"/> object from which to get the value.</param>
		/// <returns>Returns the value of the InsideHorizontalBorderVisibilityProperty property for the specified <see cref="ButtonBase"/> object.</returns>
		public static Visibility GetInsideHorizontalBorderVisibility(ButtonBase button)
		{
			return (Visibility)button.GetValue(InsideHorizontalBorderVisibilityProperty);
		}

		/// <summary>
		/// Method for setting the <see cref="InsideVerticalBorderVisibilityProperty"/> value based on a specified value.
		/// </summary>
		/// <param name="button">The <see cref="ButtonBase"/> object on which to set the value.</param>
		/// <param name="value">The <see cref="Visibility"/> value to be set.</param>
		public static void SetInsideVerticalBorderVisibility(ButtonBase button, object value)
		{
			button.SetValue(InsideVerticalBorderVisibilityProperty, value);
		}

		/// <summary>
		/// Method for getting the <see cref="InsideVerticalBorderVisibilityProperty"/> value.
		/// </summary>
		/// <param name="button">The <see cref="ButtonBase"/> object from which to get the value.</param>
		/// <returns>Returns the value of the InsideVerticalBorderVisibilityProperty property for the specified <see cref="ButtonBase"/> object.</returns>
		public static Visibility GetInsideVerticalBorderVisibility(ButtonBase button)
		{
			return (Visibility)button.GetValue(InsideVerticalBorderVisibilityProperty);
		}

		/// <summary>
		/// Method for setting the <see cref="LeftBorderVisibilityProperty"/> value based on a specified value.
		/// </summary>
		/// <param name="button">The <see cref="ButtonBase"/> object on which to set the value.</param>
		/// <param name="value">The <see cref="Visibility"/> value to be set.</param>
		public static void SetLeftBorderVisibility(ButtonBase button, object value)
		{
			button.SetValue(LeftBorderVisibilityProperty, value);
		}

		/// <summary>
		/// Method for getting the <see cref="LeftBorderVisibilityProperty"/> value.
		/// </summary>
		/// <param name="button">The <see cref="ButtonBase"/> object from which to get the value.</param>
		/// <returns>Returns the value of the LeftBorderVisibilityProperty property for the specified <see cref="ButtonBase"/> object.</returns>
		public static Visibility GetLeftBorderVisibility(ButtonBase button)
		{
			return (Visibility)button.GetValue(LeftBorderVisibilityProperty);
		}

		/// <summary>
		/// Method for setting the <see cref="RightBorderVisibilityProperty"/> value based on a specified value.
		/// </summary>
		/// <param name="button">The <see cref="ButtonBase"/> object on which to set the value.</param>
		/// <param name="value">The <see cref="Visibility"/> value to be set.</param>
		public static void SetRightBorderVisibility(ButtonBase button, object value)
		{
			button.SetValue(RightBorderVisibilityProperty, value);
		}

		/// <summary>
		/// Method for getting the <see cref="RightBorderVisibilityProperty"/> value.
		/// </summary>
		/// <param name="button">The <see cref="ButtonBase"/> object from which to get the value.</param>
		/// <returns>Returns the value of the RightBorderVisibilityProperty property for the specified <see cref="ButtonBase"/> object.</returns>
		public static Visibility GetRightBorderVisibility(ButtonBase button)
		{
			return (Visibility)button.GetValue(RightBorderVisibilityProperty);
		}

		/// <summary>
		/// Method for setting the <see cref="TopBorderVisibilityProperty"/> value based on a specified value.
		/// </summary>
		/// <param name="button">The <see cref="ButtonBase"/> object on which to set the value.</param>
		/// <param name="value">The <see cref="Visibility"/> value to be set.</param>
		public static void SetTopBorderVisibility(ButtonBase button, object value)
		{
			button.SetValue(TopBorderVisibilityProperty, value);
		}

		/// <summary>
		/// Method for getting the <see cref="TopBorderVisibilityProperty"/> value.
		/// </summary>
		/// <param name="button">The <see cref="ButtonBase"/> object from which to get the value.</param>
		/// <returns>Returns the value of the TopBorderVisibilityProperty property for the specified <see cref="ButtonBase"/> object.</returns>
		public static Visibility GetTopBorderVisibility(ButtonBase button)
		{
			return (Visibility)button.GetValue(TopBorderVisibilityProperty);
		}

		#endregion
	}
}
