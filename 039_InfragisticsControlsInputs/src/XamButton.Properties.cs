using System;
using System.ComponentModel;

using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Markup;
using Infragistics.Controls.Inputs.Implementation;
using System.Windows.Controls;
using Infragistics.Controls.Inputs.ExportData;
using System.Windows.Media;

namespace Infragistics.Controls.Inputs
{
    public partial class XamButton : IWidgetExternalObject
    {
		#region Properties

        /// <summary>
        /// These wrappers only forward to GetValue and SetValue. XAML bindings, styles and
        /// animations write the dependency property directly and skip the setter, so validation or
        /// side effects belong in the property metadata, not here.
        /// </summary>
        public System.Windows.Media.Brush OutlinedHoverBackgroundColor
        {
            // A Brush cast lets null through, so callers must expect a missing colour.
            get { return (System.Windows.Media.Brush)GetValue(OutlinedHoverBackgroundColorProperty); }
            set { SetValue(OutlinedHoverBackgroundColorProperty, value); }
        }

        /// <summary>
        /// The getter unboxes to int, so a value stored under this property as any other numeric
        /// type throws InvalidCastException on read.
        /// </summary>
        public int OutlinedHoverElevation
        {
            get { return (int)GetValue(OutlinedHoverElevationProperty); }
            set { SetValue(OutlinedHoverElevationProperty, value); }
        }

        public System.Windows.Media.Brush OutlinedHoverTextColor
        {
            get { return (System.Windows.Media.Brush)GetValue(OutlinedHoverTextColorProperty); }
            set { SetValue(OutlinedHoverTextColorProperty, value); }
        }

        public int OutlinedRestingElevation
        {
            get { return (int)GetValue(OutlinedRestingElevationProperty); }
            set { SetValue(OutlinedRestingElevationProperty, value); }
        }

        public System.Windows.Media.Brush OutlinedRippleColor
        {
            get { return (System.Windows.Media.Brush)GetValue(OutlinedRippleColorProperty); }
            set { SetValue(OutlinedRippleColorProperty, value); }
        }

        public System.Windows.Media.Brush OutlinedTextColor
        {
            get { return (System.Windows.Media.Brush)GetValue(OutlinedTextColorProperty); }
            set { SetValue(OutlinedTextColorProperty, value); }
        }

        public System.Windows.Media.Brush RaisedBackgroundColor
        {
            get { return (System.Windows.Media.Brush)GetValue(RaisedBackgroundColorProperty); }
            set { SetValue(RaisedBackgroundColorProperty, value); }
        }

        public System.Windows.Media.Brush RaisedBorderColor
        {
            get { return (System.Windows.Media.Brush)GetValue(RaisedBorderColorProperty); }
            set { SetValue(RaisedBorderColorProperty, value); }
        }

        /// <summary>
        /// The getter unboxes to double; a stored int such as 1 throws on read.
        /// </summary>
        public double RaisedBorderWidth
        {
            get { return (double)GetValue(RaisedBorderWidthProperty); }
            set { SetValue(RaisedBorderWidthProperty, value); }
        }

        /// <summary>
        /// CornerRadius is a struct, so the getter returns a copy. Changing a field on that copy
        /// does not change the control until the whole value is set back.
        /// </summary>
        public System.Windows.CornerRadius RaisedCornerRadius
        {
            get { return (System.Windows.CornerRadius)GetValue(RaisedCornerRadiusProperty); }
            set { SetValue(RaisedCornerRadiusProperty, value); }
        }

        public System.Windows.Media.Brush RaisedDisabledBackgroundColor
        {
            get { return (System.Windows.Media.Brush)GetValue(RaisedDisabledBackgroundColorProperty); }
            set { SetValue(RaisedDisabledBackgroundColorProperty, value); }
        }

        public System.Windows.Media.Brush RaisedDisabledBorderColor
        {
            get { return (System.Windows.Media.Brush)GetValue(RaisedDisabledBorderColorProperty); }
            set { SetValue(RaisedDisabledBorderColorProperty, value); }
        }

        public int RaisedDisabledElevation
        {
            get { return (int)GetValue(RaisedDisabledElevationProperty); }
            set { SetValue(RaisedDisabledElevationProperty, value); }
        }

        public System.Windows.Media.Brush RaisedDisabledTextColor
        {
            get { return (System.Windows.Media.Brush)GetValue(RaisedDisabledTextColorProperty); }
            set { SetValue(RaisedDisabledTextColorProperty, value); }
        }

        public System.Windows.Media.Brush RaisedFocusBackgroundColor
        {
            get { return (System.Windows.Media.Brush)GetValue(RaisedFocusBackgroundColorProperty); }
            set { SetValue(RaisedFocusBackgroundColorProperty, value); }
        }

        public int RaisedFocusElevation
        {
            get { return (int)GetValue(RaisedFocusElevationProperty); }
            set { SetValue(RaisedFocusElevationProperty, value); }
        }

        public System.Windows.Media.Brush RaisedFocusTextColor
        {
            get { return (System.Windows.Media.Brush)GetValue(RaisedFocusTextColorProperty); }
            set { SetValue(RaisedFocusTextColorProperty, value); }
        }

        public System.Windows.Media.Brush RaisedHoverBackgroundColor
        {
            get { return (System.Windows.Media.Brush)GetValue(RaisedHoverBackgroundColorProperty); }
            set { SetValue(RaisedHoverBackgroundColorProperty, value); }
        }

        public int RaisedHoverElevation
        {
            get { return (int)GetValue(RaisedHoverElevationProperty); }
            set { SetValue(RaisedHoverElevationProperty, value); }
        }

        public System.Windows.Media.Brush RaisedHoverTextColor
        {
            get { return (System.Windows.Media.Brush)GetValue(RaisedHoverTextColorProperty); }
            set { SetValue(RaisedHoverTextColorProperty, value); }
        }

        public int RaisedRestingElevation
        {
            get { return (int)GetValue(RaisedRestingElevationProperty); }
            set { SetValue(RaisedRestingElevationProperty, value); }
        }

        public System.Windows.Media.Brush RaisedRippleColor
        {
            get { return (System.Windows.Media.Brush)GetValue(RaisedRippleColorProperty); }
            set { SetValue(RaisedRippleColorProperty, value); }
        }

        public System.Windows.Media.Brush RaisedTextColor
        {
            get { return (System.Windows.Media.Brush)GetValue(RaisedTextColorProperty); }
            set { SetValue(RaisedTextColorProperty, value); }
        }

        public int RestingElevation
        {
            get { return (int)GetValue(RestingElevationProperty); }
            set { SetValue(RestingElevationProperty, value); }
        }

        public System.Windows.Media.Brush RippleColor
        {
            get { return (System.Windows.Media.Brush)GetValue(RippleColorProperty); }
            set { SetValue(RippleColorProperty, value); }
        }

        public System.Windows.Media.Brush TextColor
        {
            get { return (System.Windows.Media.Brush)GetValue(TextColorProperty); }
            set { SetValue(TextColorProperty, value); }
        }
		#endregion //Properties

        #region Internal methods

        /// <summary>
        /// Setup runs in this order: style key, size hook, then the container grid, so the grid
        /// exists before Implementation receives it.
        /// </summary>
        private void OnCreateImplementation()
        {
            // Without this key WPF looks up the default style of the base type instead of the
            // XamButton theme style.
            DefaultStyleKey = typeof(XamButton);

            // The handler stays attached for the control's lifetime because nothing shown here
            // removes it.
            SizeChanged += XamButton_SizeChanged;

            ///Do not remove this code
            this._contentGrid = new Grid();
            // Implementation receives a fresh Grid on each call, so calling this twice hands it a
            // second container.
            this.Implementation.ProvideContainer(this._contentGrid);

        }

        /// <summary>
        /// Handles a property-change notification and passes only the property name on to
        /// OnImplementation_PropertyChanged; the sender is not used.
        /// </summary>
        void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            //don't relay it back and cause event loop situation
            if (this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet)
            {
                return;
            }

            #region Button OnImplementation_PropertyChanged

            // Reached for every other name, including a null one.
            OnImplementation_PropertyChanged(e.PropertyName);

            #endregion  // Button OnImplementation_PropertyChanged
        }


        #endregion //Internal

        #region Widget External Object Implementation


        /// <summary>
        /// Method to clean up any necessary infrastructure when the control is Detached from UI
        /// </summary>
        public void OnDetachedFromUI()
        {
            // Detach is forwarded unchanged; this wrapper keeps no state of its own to release.
            this.Implementation.OnDetachedFromUI();
        }

        public void OnAttachedToUI() 
        {
            // We need to call OnAttachedToUI here since this wrapper is not the root element of our template
            // so the JS flow does not reach the Validate method that calls this method
            // as we handle this in JS ourselves. 
            this.Implementation.OnAttachedToUI();
        } 

		#region ExportSerializedVisualModel
		/// <summary>
        /// This method will build the visual model of the visual element and then serialize the model to JSON.
        /// </summary>
		/// <returns>A JSON model of the visual model for this element.</returns>
		///<remarks>
		///<para class="body">Visual Model objects are specific to each of the creatable elements. For example the XamDataChart has a data chart specific model. </para>
		///<para class="body">Like the rest of our SDK the visual model is targeted specifically  for the reporting engine but can be generically useful as well.</para>
		///</remarks>
		public string ExportSerializedVisualModel()
		{
			// The JSON text comes entirely from Implementation; this method adds no data.
			return this.Implementation.ExportSerializedVisualModel();
		}
		#endregion // ExportSerializedVisualModel

		#region ExportVisualModel
		/// <summary>
        /// This method will build the visual model of the visual element and then return that model inside a .NET object as-is.
        /// </summary>
		/// <returns>A Visual model object that captures the appearance of this element.</returns>
		///<remarks>
		///<para class="body">Visual Model objects are specific to each of the creatable elements. For example the XamDataChart has a data chart specific model. </para>
		///<para class="body">Like the rest of our SDK the visual model is targeted specifically  for the reporting engine but can be generically useful as well.</para>
		///</remarks>
		public ButtonVisualModelExport ExportVisualModel()
		{
			// The model object is returned exactly as Implementation builds it.
			return this.Implementation.ExportVisualModel();
		}
		#endregion // ExportVisualModel

		#endregion //Widget External Object Implementation
    }
}
