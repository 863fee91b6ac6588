using System;
using System.Windows;
using System.Windows.Media;
using Infragistics;
using Infragistics.Controls;
using Infragistics.Controls.Charts;
using Infragistics.Controls.Editors;
using Infragistics.Controls.Editors.Primitives;
using Infragistics.Controls.Gauges;
using Infragistics.Controls.Grids;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Controls.Layouts;
using Infragistics.Controls.Layouts.Primitives;
using Infragistics.Controls.Maps;
using Infragistics.Controls.Menus;
using Infragistics.Controls.Menus.Primitives;
using Infragistics.Controls.Visualization;
using Infragistics.Controls.Visualization.Primitives;
using Infragistics.Utilities;
using Infragistics.Themes;
using Infragistics.Services;
using Infragistics.Services.Licensing;
using Infragistics.Services.Licensing.Implementation;
using Infragistics.Services.Licensing.Interop;
using System.Runtime.CompilerServices;
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Themes;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.ComponentModel;
using System.Windows.Automation.Peers;
using System.Collections.Specialized;
namespace Infragistics.Controls.Inputs.Implementation
{ 
	internal partial class InputGroup: IWidgetInternalObject, INotifyPropertyChanged
	{
		#region Members

		#region Density
		private Infragistics.Controls.Theming.Implementation.ControlDisplayDensity _density = Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Minimal;
		#endregion //Density

		#region ActualDensity
		private Infragistics.Controls.Theming.Implementation.ControlDisplayDensity _actualDensity = Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Minimal;
		#endregion //ActualDensity

		internal void ForLabels(Action<Label> act)
		{
			for (int i = 0; i < this.Inputs.Count; i++)
			{
				if (this.Inputs[i] is Label)
					act((Label)this.Inputs[i]);
			}
		}
		private void ForPrefixes(Action<Prefix> act)
		{
			for (int i = 0; i < this.Inputs.Count; i++)
			{
				if (Inputs[i] is Prefix)
					act((Prefix)Inputs[i]);
			}
		}
		private void ForInputs(Action<Input> act)
		{
			for (int i = 0; i < Inputs.Count; i++)
			{
				if (this.Inputs[i] is Input)
					act((Input)this.Inputs[i]);
			}
		}
		private void ForSuffixes(Action<Suffix> act)
		{
			for (int i = 0; i < Inputs.Count; i++)
			{
				if (this.Inputs[i] is Suffix)
					act((Suffix)this.Inputs[i]);
			}
		}
		
		#region Themed Properties
        private double DefaultLineTypeBorderWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "BorderWidth");
		private double DefaultLineTypeFocusBorderWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "FocusBorderWidth");
		private CornerRadius DefaultLineTypeCornerRadius = Resolver.GetCornerRadius(InputGroup._initialTheme, InputGroupDisplayType.Line, "CornerRadius");
		private Thickness DefaultLineTypeContentPadding = Resolver.GetThickness(InputGroup._initialTheme, InputGroupDisplayType.Line, "ContentPadding");
		private Brush DefaultLineTypeBorderColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "BorderColor");
		private Brush DefaultLineTypeFocusBorderColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "FocusBorderColor");
		private Brush DefaultLineTypeFocusLabelColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "FocusLabelColor");
		private double DefaultLineTypeUnderlineWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "UnderlineWidth");
		private double DefaultLineTypeUnderlineRippleWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "UnderlineRippleWidth");
		private double DefaultLineTypeHoverUnderlineWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "HoverUnderlineWidth");
		private Brush DefaultLineTypeUnderlineColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "UnderlineColor");
		private Brush DefaultLineTypeUnderlineRippleColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "UnderlineRippleColor");
		private Brush DefaultLineTypeHoverUnderlineColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "HoverUnderlineColor");
		private Brush DefaultLineTypeFocusUnderlineColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "FocusUnderlineColor");
		private double DefaultLineTypeUnderlineOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "UnderlineOpacity");
		private double DefaultLineTypeHoverUnderlineOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "HoverUnderlineOpacity");
		private double DefaultLineTypeFocusUnderlineOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "FocusUnderlineOpacity");
		private double DefaultLineTypeFocusUnderlineRippleOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "FocusUnderlineRippleOpacity");
		private double DefaultLineTypeUnderlineRippleOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "UnderlineRippleOpacity");
		private Brush DefaultLineTypeBackgroundColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Line, "BackgroundColor");


		private double DefaultBoxTypeBorderWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "BorderWidth");
		private double DefaultBoxTypeFocusBorderWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "FocusBorderWidth");
		private CornerRadius DefaultBoxTypeCornerRadius = Resolver.GetCornerRadius(InputGroup._initialTheme, InputGroupDisplayType.Box, "CornerRadius");
		private Thickness DefaultBoxTypeContentPadding = Resolver.GetThickness(InputGroup._initialTheme, InputGroupDisplayType.Box, "ContentPadding");
		private Brush DefaultBoxTypeBorderColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "BorderColor");
		private Brush DefaultBoxTypeFocusBorderColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "FocusBorderColor");
		private Brush DefaultBoxTypeFocusLabelColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "FocusLabelColor");
		private double DefaultBoxTypeUnderlineWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "UnderlineWidth");
		private double DefaultBoxTypeUnderlineRippleWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "UnderlineRippleWidth");
		private double DefaultBoxTypeHoverUnderlineWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "HoverUnderlineWidth");
		private Brush DefaultBoxTypeUnderlineColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "UnderlineColor");
		private Brush DefaultBoxTypeUnderlineRippleColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "UnderlineRippleColor");
		private Brush DefaultBoxTypeHoverUnderlineColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "HoverUnderlineColor");
		private Brush DefaultBoxTypeFocusUnderlineColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "FocusUnderlineColor");
		private double DefaultBoxTypeUnderlineOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "UnderlineOpacity");
		private double DefaultBoxTypeHoverUnderlineOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "HoverUnderlineOpacity");
		private double DefaultBoxTypeFocusUnderlineOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "FocusUnderlineOpacity");
		private double DefaultBoxTypeFocusUnderlineRippleOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "FocusUnderlineRippleOpacity");
		private double DefaultBoxTypeUnderlineRippleOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "UnderlineRippleOpacity");
		private Brush DefaultBoxTypeBackgroundColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Box, "BackgroundColor");


		private double DefaultBorderTypeBorderWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "BorderWidth");
		private double DefaultBorderTypeFocusBorderWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "FocusBorderWidth");
		private CornerRadius DefaultBorderTypeCornerRadius = Resolver.GetCornerRadius(InputGroup._initialTheme, InputGroupDisplayType.Border, "CornerRadius");
		private Thickness DefaultBorderTypeContentPadding = Resolver.GetThickness(InputGroup._initialTheme, InputGroupDisplayType.Border, "ContentPadding");
		private Brush DefaultBorderTypeBorderColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "BorderColor");
		private Brush DefaultBorderTypeFocusBorderColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "FocusBorderColor");
		private Brush DefaultBorderTypeFocusLabelColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "FocusLabelColor");
		private double DefaultBorderTypeUnderlineWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "UnderlineWidth");
		private double DefaultBorderTypeUnderlineRippleWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "UnderlineRippleWidth");
		private double DefaultBorderTypeHoverUnderlineWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "HoverUnderlineWidth");
		private Brush DefaultBorderTypeUnderlineColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "UnderlineColor");
		private Brush DefaultBorderTypeUnderlineRippleColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "UnderlineRippleColor");
		private Brush DefaultBorderTypeHoverUnderlineColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "HoverUnderlineColor");
		private Brush DefaultBorderTypeFocusUnderlineColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "FocusUnderlineColor");
		private double DefaultBorderTypeUnderlineOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "UnderlineOpacity");
		private double DefaultBorderTypeHoverUnderlineOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "HoverUnderlineOpacity");
		private double DefaultBorderTypeFocusUnderlineOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "FocusUnderlineOpacity");
		private double DefaultBorderTypeFocusUnderlineRippleOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "FocusUnderlineRippleOpacity");
		private double DefaultBorderTypeUnderlineRippleOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "UnderlineRippleOpacity");
		private Brush DefaultBorderTypeBackgroundColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Border, "BackgroundColor");


		private double DefaultSearchTypeBorderWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "BorderWidth");
		private double DefaultSearchTypeFocusBorderWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "FocusBorderWidth");
		private CornerRadius DefaultSearchTypeCornerRadius = Resolver.GetCornerRadius(InputGroup._initialTheme, InputGroupDisplayType.Search, "CornerRadius");
		private Thickness DefaultSearchTypeContentPadding = Resolver.GetThickness(InputGroup._initialTheme, InputGroupDisplayType.Search, "ContentPadding");
		private Brush DefaultSearchTypeBorderColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "BorderColor");
		private Brush DefaultSearchTypeFocusBorderColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "FocusBorderColor");
		private Brush DefaultSearchTypeFocusLabelColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "FocusLabelColor");
		private double DefaultSearchTypeUnderlineWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "UnderlineWidth");
		private double DefaultSearchTypeUnderlineRippleWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "UnderlineRippleWidth");
		private double DefaultSearchTypeHoverUnderlineWidth = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "HoverUnderlineWidth");
		private Brush DefaultSearchTypeUnderlineColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "UnderlineColor");
		private Brush DefaultSearchTypeUnderlineRippleColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "UnderlineRippleColor");
		private Brush DefaultSearchTypeHoverUnderlineColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "HoverUnderlineColor");
		private Brush DefaultSearchTypeFocusUnderlineColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "FocusUnderlineColor");
		private double DefaultSearchTypeUnderlineOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "UnderlineOpacity");
		private double DefaultSearchTypeHoverUnderlineOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "HoverUnderlineOpacity");
		private double DefaultSearchTypeFocusUnderlineOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "FocusUnderlineOpacity");
		private double DefaultSearchTypeFocusUnderlineRippleOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "FocusUnderlineRippleOpacity");
		private double DefaultSearchTypeUnderlineRippleOpacity = Resolver.GetDoubleValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "UnderlineRippleOpacity");
		private Brush DefaultSearchTypeBackgroundColor = Resolver.GetBrushValue(InputGroup._initialTheme, InputGroupDisplayType.Search, "BackgroundColor");

		private Brush _actualBorderColor = ThemeResolver.ResolveBrush(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "BorderColor");
		private Brush _actualFocusBorderColor = ThemeResolver.ResolveBrush(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "FocusBorderColor");
		private double _actualBorderWidth = ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "BorderWidth");
		private double _actualFocusBorderWidth = ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "FocusBorderWidth");
		private CornerRadius _actualCornerRadius = ThemeResolver.ResolveCornerRadius(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "CornerRadius");
		private Thickness _actualContentPadding = ThemeResolver.ResolveThickness(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "ContentPadding");
		private double _actualUnderlineWidth = ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "UnderlineWidth");
		private double _actualUnderlineRippleWidth = ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "UnderlineRippleWidth");
		private double _actualHoverUnderlineWidth = ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "HoverUnderlineWidth");
		private Brush _actualUnderlineColor = ThemeResolver.ResolveBrush(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "UnderlineColor");
		private Brush _actualUnderlineRippleColor = ThemeResolver.ResolveBrush(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "UnderlineRippleColor");
		private Brush _actualHoverUnderlineColor = ThemeResolver.ResolveBrush(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "HoverUnderlineColor");
		private Brush _actualFocusUnderlineColor = ThemeResolver.ResolveBrush(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "FocusUnderlineColor");
		private double _actualUnderlineOpacity = ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "UnderlineOpacity");
		private double _actualHoverUnderlineOpacity = ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "HoverUnderlineOpacity");
		private double _actualFocusUnderlineOpacity = ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "FocusUnderlineOpacity");
		private double _actualFocusUnderlineRippleOpacity = ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "FocusUnderlineRippleOpacity");
		private double _actualUnderlineRippleOpacity = ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "UnderlineRippleOpacity");
		private Brush _actualBackgroundColor = ThemeResolver.ResolveBrush(InputGroup._initialTheme, InputGroup.Resolver, InputGroupDisplayType.Line, "BackgroundColor");

		private double _borderWidth = double.NaN;
		private double _focusBorderWidth = double.NaN;
		private CornerRadius _cornerRadius = new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN);
		private Thickness _contentPadding = new Thickness(double.NaN, double.NaN, double.NaN, double.NaN);
		private double _underlineWidth = double.NaN;
		private double _underlineRippleWidth = double.NaN;
		private double _hoverUnderlineWidth = double.NaN;
		private double _underlineOpacity = double.NaN;
		private double _hoverUnderlineOpacity = double.NaN;
		private double _focusUnderlineOpacity = double.NaN;
		private double _focusUnderlineRippleOpacity = double.NaN;
		private double _underlineRippleOpacity = double.NaN;

		private double _lineTypeBorderWidth = double.NaN;
		private double _lineTypeFocusBorderWidth = double.NaN;
		private CornerRadius _lineTypeCornerRadius = new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN);
		private Thickness _lineTypeContentPadding = new Thickness(double.NaN, double.NaN, double.NaN, double.NaN);
		private double _lineTypeUnderlineWidth = double.NaN;
		private double _lineTypeUnderlineRippleWidth = double.NaN;
		private double _lineTypeHoverUnderlineWidth = double.NaN;
		private double _lineTypeUnderlineOpacity = double.NaN;
		private double _lineTypeHoverUnderlineOpacity = double.NaN;
		private double _lineTypeFocusUnderlineOpacity = double.NaN;
		private double _lineTypeFocusUnderlineRippleOpacity = double.NaN;
		private double _lineTypeUnderlineRippleOpacity = double.NaN;

		private double _boxTypeBorderWidth = double.NaN;
		private double _boxTypeFocusBorderWidth = double.NaN;
		private CornerRadius _boxTypeCornerRadius = new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN);
		private Thickness _boxTypeContentPadding = new Thickness(double.NaN, double.NaN, double.NaN, double.NaN);
		private double _boxTypeUnderlineWidth = double.NaN;
		private double _boxTypeUnderlineRippleWidth = double.NaN;
		private double _boxTypeHoverUnderlineWidth = double.NaN;
		private double _boxTypeUnderlineOpacity = double.NaN;
		private double _boxTypeHoverUnderlineOpacity = double.NaN;
		private double _boxTypeFocusUnderlineOpacity = double.NaN;
		private double _boxTypeFocusUnderlineRippleOpacity = double.NaN;
		private double _boxTypeUnderlineRippleOpacity = double.NaN;

		private double _borderTypeBorderWidth = double.NaN;
		private double _borderTypeFocusBorderWidth = double.NaN;
		private CornerRadius _borderTypeCornerRadius = new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN);
		private Thickness _borderTypeContentPadding = new Thickness(double.NaN, double.NaN, double.NaN, double.NaN);
		private double _borderTypeUnderlineWidth = double.NaN;
		private double _borderTypeUnderlineRippleWidth = double.NaN;
		private double _borderTypeHoverUnderlineWidth = double.NaN;
		private double _borderTypeUnderlineOpacity = double.NaN;
		private double _borderTypeHoverUnderlineOpacity = double.NaN;
		private double _borderTypeFocusUnderlineOpacity = double.NaN;
		private double _borderTypeFocusUnderlineRippleOpacity = double.NaN;
		private double _borderTypeUnderlineRippleOpacity = double.NaN;

		private double _searchTypeBorderWidth = double.NaN;
		private double _searchTypeFocusBorderWidth = double.NaN;
		private CornerRadius _searchTypeCornerRadius = new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN);
		private Thickness _searchTypeContentPadding = new Thickness(double.NaN, double.NaN, double.NaN, double.NaN);
		private double _searchTypeUnderlineWidth = double.NaN;
		private double _searchTypeUnderlineRippleWidth = double.NaN;
		private double _searchTypeHoverUnderlineWidth = double.NaN;
		private double _searchTypeUnderlineOpacity = double.NaN;
		private double _searchTypeHoverUnderlineOpacity = double.NaN;
		private double _searchTypeFocusUnderlineOpacity = double.NaN;
		private double _searchTypeFocusUnderlineRippleOpacity = double.NaN;
		private double _searchTypeUnderlineRippleOpacity = double.NaN;

		#endregion //Themed Properties

		#region Inputs

        private InputGroupInputCollection _inputs = new InputGroupInputCollection();

		#endregion //Inputs

		#region Constructor
		/// <summary>
		/// Instantiates an instance of <see cref="InputGroup"/>.
		/// </summary>
		public InputGroup()
		{
			InputGroupView view = new InputGroupView();
			view.Model = this;
			this.View = view;
			this.View.OnInit();

			_inputs.CollectionChanged += new NotifyCollectionChangedEventHandler(_inputs_CollectionChanged);
			_inputs.CollectionResetting += new EventHandler<EventArgs>(_inputs_CollectionResetting);
		}

        [Weak]
        void _inputs_CollectionResetting(object sender, EventArgs e)
        {
            UpdateInputGroup();
            this.View.ClearInputs();
        }
		#endregion //Constructor

		[DontObfuscate]
		internal void AppendContentChild(object content)
		{
			this.View.AppendContentChild(content);

		}
		internal void RemoveContentChild(object content)
		{
			this.View.RemoveContentChild(content);
		}
		#region Invalidate
		#region DisplayType
		/// <summary>
		/// Gets/Sets the active <see cref="DisplayType"/> for the XamInputGroup.
		/// </summary>
		/// <seealso cref="DisplayTypePropertyName"/>
		/// <seealso cref="DisplayType"/>
		[WidgetDefaultString("line")]
		public InputGroupDisplayType DisplayType
		{
			get { return this._displayType; }
			set 
			{
				InputGroupDisplayType oldValue = this._displayType;
				this._displayType = value;

				if (oldValue != this._displayType)
					this.OnPropertyChanged(InputGroup.DisplayTypePropertyName, oldValue, value);
			}
		}
		#endregion //DisplayType

		#region Density
		/// <summary>
		/// Gets/Sets the active <see cref="Density"/> for the control.
		/// </summary>
		/// <seealso cref="DensityPropertyName"/>
		/// <seealso cref="Density"/>
		public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity Density
		{
			get { return this._density; }
			set 
			{
				Infragistics.Controls.Theming.Implementation.ControlDisplayDensity oldValue = this._density;
				this._density = value;

				if (oldValue != this._density)
					this.OnPropertyChanged(InputGroup.DensityPropertyName, oldValue, value);
			}
		}
		#endregion //Density

		#region ActualDensity
		/// <summary>
		/// Gets the value of the <see cref="Density"/>.
		/// </summary>
		/// <seealso cref="ActualDensityPropertyName"/>
		/// <seealso cref="Density"/>
		public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity ActualDensity
		{
			get { return this._actualDensity; }
			private set 
			{
				Infragistics.Controls.Theming.Implementation.ControlDisplayDensity oldValue = this._actualDensity;
				this._actualDensity = value;

				if (oldValue != this._actualDensity)
					this.OnPropertyChanged(InputGroup.ActualDensityPropertyName, oldValue, value);
			}
		}
		#endregion //ActualDensity
		#endregion //Invalidate

		[Weak]
		private void _inputs_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
		{
			if (e.OldItems != null)
			{
				foreach (InputGroupItem oldInput in e.OldItems)
				{
					if (oldInput != null)
						oldInput.InputGroup = null;

					this.View.DetachInput(oldInput);
				}
			}

			if (e.NewItems != null)
			{
				foreach (InputGroupItem newInput in e.NewItems)
				{
					if (newInput != null)
						newInput.InputGroup = this;

					this.View.AttachInput(newInput);
				}
			}

			this.ResetLabelCount();
			this.expandCollapseAnimationsSuspended = true;
			try
			{
				this.VerifyExpanded();
			}
			finally {
				this.expandCollapseAnimationsSuspended = false;
			}
			this.UpdateLabels();
			this.UpdateInputs();
			this.UpdatePrefixes();
			this.UpdateSuffixes();
			this.UpdateInputGroup();
		}

		#region BaseTheme

		/// <summary>
		/// Gets/Sets the active <see cref="BaseTheme"/> for the control.
		/// </summary>
		/// <seealso cref="BaseTheme"/>
		public Infragistics.Controls.Theming.Implementation.BaseControlTheme BaseTheme
		{
			get { return this._baseTheme; }
			set
			{
				Infragistics.Controls.Theming.Implementation.BaseControlTheme oldValue = this._baseTheme;
				this._baseTheme = value;

				if (oldValue != this._baseTheme)
					this.OnPropertyChanged(InputGroup.BaseThemePropertyName, oldValue, value);
			}
		}
		#endregion //BaseTheme
		
		#endregion //Members

		#region Public

		#region Properties

		[DontObfuscate]
		protected internal IInputGroupView View { get; set; }

		#endregion //Properties

		#endregion //Public

		#region Private/Internal

		#region Methods

		#region Protected

		#region INotifyPropertyChanged event firing methods
		protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			if (this.PropertyChanged != null)
				this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
			this.PropertyUpdatedOverride(propertyName, oldValue, newValue);
		}
		#endregion //INotifyPropertyChanged event firing methods
		#endregion //Protected

		#endregion //Methods

		#endregion //Private/Internal
	}
}
