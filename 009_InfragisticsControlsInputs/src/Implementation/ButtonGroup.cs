using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Controls.Inputs.Implementation
{
#region Documentation
    /// <summary>
    ///  Represents a group of buttons.
    /// </summary>
#endregion //Documentation
[WidgetElement]
[WidgetDependencyProperty]
[MainWidget("ButtonGroup")]
[WpfWidget("XamButtonGroup")]
[UwpWidget("XamButtonGroup")]
[Widget("ButtonGroup")]
[JsonAPIWidget("ButtonGroup")]
[XamWrapper]
[TSClientName("XButtonGroup", AllowObfuscation = true)]
[TSWidget("XButtonGroup")]
[BlazorIgnore]
    class ButtonGroup : IWidgetInternalObject, INotifyPropertyChanged
    {
        /// <summary>
        /// Wrapper object handed out to the outer control layer; it can stay null, in which case
        /// the interface getter below builds one on demand.
        /// </summary>
        internal XamButtonGroup ExternalObject;

        /// <summary>
        /// Builds the outer wrapper around this model and pushes an initial change notification so
        /// the wrapper picks up the current state.
        /// </summary>
        internal virtual XamButtonGroup CreateExternalObject()
        {
            XamButtonGroup newObject = new XamButtonGroup(this);
            // An empty property name is the usual INotifyPropertyChanged convention for "every
            // property may have changed".
            newObject.OnImplementation_PropertyChanged(string.Empty);
            return newObject;
        }

        object IWidgetInternalObject.ExternalObject
        {
            // The result of CreateExternalObject is returned here but not stored in the field.
            get { return this.ExternalObject ?? this.CreateExternalObject(); }
        }

        #region Constructor
        
        /// <summary>
        /// Initializes a new instance of the <see cref="ButtonGroup"/> class.
        /// </summary>
        public ButtonGroup()
        {
            // The view must exist before any handler runs, because both collection handlers and
            // UpdateButtonGroup call into View.
            var view = new ButtonGroupView() { Model = this };
            this.View = view;
            // OnInit runs before the collection handlers are attached, so the view is initialised
            // before any button can be attached to it.
            this.View.OnInit();
            // Clicked subscriptions and view attachment depend on these two handlers. Buttons
            // added before this point would not be wired.
            this._buttons.CollectionChanged += new NotifyCollectionChangedEventHandler(_buttons_CollectionChanged);
            // A reset raises no per-item removals, so it needs its own handler to unhook buttons
            // before they disappear.
            this._buttons.CollectionResetting += new EventHandler<EventArgs>(_buttons_CollectionResetting);
            
		}
		
		#endregion //Constructor
		
		#region Members

		#region DisplayType

		/// <summary>
		/// Identifies the <see cref="DisplayType"/> property.
		/// </summary>
		internal const string DisplayTypePropertyName = "DisplayType";
		/// <summary>
		/// Outlined is the starting style, so the outlined defaults are the ones the Actual* fields
		/// are seeded with further down.
		/// </summary>
		private ButtonGroupDisplayStyle _displayType = ButtonGroupDisplayStyle.Outlined;

		/// <summary>
		/// Gets or sets the value for the DisplayType property.
		/// </summary>
		/// <value>The display type.</value>
		/// <p class="body">That property indicates if the ButtonGroup uses the Flat or Outlined style.</p>
		public ButtonGroupDisplayStyle DisplayType
		{
            get { return this._displayType; }
			set
			{
				ButtonGroupDisplayStyle oldValue = this._displayType;
				this._displayType = value;

                // Change notification fires only when the value really changes. For an enum this
                // is a value comparison.
                if (oldValue != this._displayType)
                {
                    this.OnPropertyChanged(DisplayTypePropertyName, oldValue, value);
                }
			}
		}

		#endregion //DisplayType

		#region BaseTheme

		/// <summary>
		/// Identifies the <see cref="BaseTheme"/> property.
		/// </summary>
		internal const string BaseThemePropertyName = "BaseTheme";
		private Infragistics.Controls.Theming.Implementation.BaseControlTheme _baseTheme;

		/// <summary>
		/// Gets or sets the value for the BaseTheme property.
		/// </summary>
		/// <value>The base theme.</value>
		public Infragistics.Controls.Theming.Implementation.BaseControlTheme BaseTheme
		{
			get { return this._baseTheme; }
			set
			{
				Infragistics.Controls.Theming.Implementation.BaseControlTheme oldValue = this._baseTheme;
				this._baseTheme = value;

                // Theme values are compared by value, so setting the same theme again does not
                // reload the defaults.
                if (oldValue != this._baseTheme)
                {
                    this.OnPropertyChanged(BaseThemePropertyName, oldValue, value);
                }
			}
		}

		#endregion //BaseTheme

		#region Buttons Collection

		/// <summary>
		/// Identifies the <see cref="Buttons"/> property.
		/// </summary>
		internal const string ButtonsPropertyName = "Buttons";
		private ButtonGroupButtonCollection _buttons = new ButtonGroupButtonCollection();

		/// <summary>
		/// Runs before the collection empties. At this point Buttons still holds the old items, so
		/// their Clicked handlers can still be removed one by one.
		/// </summary>
		[WeakAttribute()]
		void _buttons_CollectionResetting(object sender, EventArgs e)
		{
			foreach (Button item in this.Buttons)
			{
				// Without this unhook, buttons removed by a reset would keep toggling this group's
				// selection when clicked.
				item.Clicked -= this.Button_Clicked;
			}

            // The restyle runs while the old buttons are still in the collection, and only
            // afterwards does the view drop its visuals.
            this.UpdateButtonGroup();
            this.View.ClearButtons();
		}
        /// <summary>
        /// Forwards content straight to the view. The model keeps no record of it.
        /// </summary>
        [DontObfuscate]
        internal void AppendContentChild(object content)
        {
            this.View.AppendContentChild(content);
        }

		/// <summary>
		/// Keeps the Clicked subscriptions and the view's children in step with the collection, one
		/// entry per added or removed item.
		/// </summary>
		[WeakAttribute()]
		void _buttons_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
		{
            // Removals are handled before additions, so a replace action unhooks the old button
            // before it hooks the new one.
            if (e.OldItems != null)
            {
                foreach (Button oldItem in e.OldItems)
                {
                    // Null entries are allowed in the collection. They get no handler, but they
                    // are still passed to the view.
                    if (oldItem != null)
                    {
                        oldItem.Clicked -= this.Button_Clicked;
                    }
                    this.View.DetachButton(oldItem);
                }
            }

			if (e.NewItems != null)
			{
                foreach (Button newButton in e.NewItems)
                {
                    if (newButton != null)
                    {
                        newButton.Clicked += this.Button_Clicked;
                    }
                    // The view attaches every new item, including a null one, in the order the
                    // items were added.
                    this.View.AttachButton(newButton);
                }
            }

            // Restyles every button, because inserting or removing an item can change which button
            // is first or last, and so which corners are rounded.
            this.UpdateButtonGroup();
        }

        /// <summary>
        /// Turns a click on any member button into a selection toggle for that button's position in
        /// the collection.
        /// </summary>
        private void Button_Clicked(Object sender, ButtonClickEventArgs args)
		{
            Button button = (Button)sender;
            // get index of clicked button
            int index = this.Buttons.IndexOf(button);
            // IndexOf returns the first match, so if one button instance appears twice, only its
            // first position is ever toggled.
            this.ToggleSelection(button, index);
        }

		/// <summary>
		/// Gets the value for the Buttons property.
		/// </summary>
		/// <value>The collection with the buttons for the button group.</value>
        [DontObfuscate]
        [WidgetDependencyProperty(false)]
        [JsonAPITreatAsCollection]
        [LogicalChildren]
        public ButtonGroupButtonCollection Buttons
		{
			// The collection instance is fixed for the group's lifetime, so it has no setter and
			// no change notification. Only its contents change.
			get { return this._buttons; }
		}

		#endregion //Buttons Collection

		#region Density

		/// <summary>
		/// Identifies the <see cref="Density"/> property.
		/// </summary>
		internal const string DensityPropertyName = "Density";
		/// <summary>
		/// Default is Medium, which is the same value ActualDensity starts with, so no derivation
		/// is needed until Density is set.
		/// </summary>
		private Infragistics.Controls.Theming.Implementation.ControlDisplayDensity _density = Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Medium;

		/// <summary>
		/// Gets or sets the value for the Density property.
		/// </summary>
		/// <value>The display density.</value>
		/// <p class="body">That property sets the display density for the ButtonGroup control, which controls spacing and size for content.</p>
		public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity Density
		{
			get { return this._density; }
			set
			{
				Infragistics.Controls.Theming.Implementation.ControlDisplayDensity oldValue = this._density;
				this._density = value;

                // This notification leads to the ActualDensity derivation in
                // PropertyUpdatedOverride.
                if (oldValue != this._density)
                {
                    this.OnPropertyChanged(DensityPropertyName, oldValue, value);
                }
			}
		}

		#endregion //Density

		#region ActualDensity

		/// <summary>
		/// Identifies the <see cref="ActualDensity"/> property.
		/// </summary>
		internal const string ActualDensityPropertyName = "ActualDensity";
		/// <summary>
		/// Starts as Medium so it matches the initial Density without a property-changed pass.
		/// </summary>
		private Infragistics.Controls.Theming.Implementation.ControlDisplayDensity _actualDensity = Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Medium;

		/// <summary>
		/// Gets the value for the ActualDensity property.
		/// </summary>
		/// <value>The value of the actual density depending on the Density property.</value>
		/// <p class="body">That property returns the value of the actual density taking into account the Auto value if set for the Density.</p>
		public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity ActualDensity
		{
			get { return this._actualDensity; }
			// Private: the only writer is the Density handler, which maps Automatic to a concrete
			// value.
			private set
			{
				Infragistics.Controls.Theming.Implementation.ControlDisplayDensity oldValue = this._actualDensity;
				this._actualDensity = value;

                if (oldValue != this._actualDensity)
                {
                    this.OnPropertyChanged(ActualDensityPropertyName, oldValue, value);
                }
			}
		}

		#endregion //ActualDensity

		#region SelectedIndices
		
		/// <summary>
		/// Identifies the <see cref="SelectedIndices"/> property.
		/// </summary>
		internal const string SelectedIndicesPropertyName = "SelectedIndices";
		/// <summary>
		/// Never null from this class's own writes; an empty array means nothing is selected.
		/// Entries are positions in Buttons, not buttons.
		/// </summary>
		private int[] _selectedIndices = new int[0];

        /// <summary>
        /// Gets the value for the SelectedIndices property.
        /// </summary>
        /// <value>The selected indices.</value>
		public int[] SelectedIndices
		{
			get { return this._selectedIndices; }
			set
			{
				int[] oldValue = this._selectedIndices;
                this._selectedIndices = value; 

                // This is a reference comparison. Assigning a new array with the same contents
                // still notifies, while editing the current array in place does not notify and
                // does not restyle.
                if (oldValue != this._selectedIndices)
                {
                    this.OnPropertyChanged(SelectedIndicesPropertyName, oldValue, value);
                }
			}
		}

        /// <summary>
        /// While this is true, SelectedIndices notifications skip their own restyle, so one toggle
        /// restyles the buttons only once, at the end.
        /// </summary>
        private bool _duringToggle = false;
        /// <summary>
        /// Toggles one button. If it is selected it is removed. If not, it is added, and in
        /// single-select mode it replaces the whole selection. Then the buttons are restyled once
        /// and SelectionChanged is raised.
        /// </summary>
        private void ToggleSelection(Button button, int index)
        {
            // This must be set before the SelectedIndices assignments below. Otherwise each
            // assignment would restyle all buttons, and in single-select mode that happens twice
            // per click.
            this._duringToggle = true;

            // Selection is tested by position. A button counts as selected whenever its current
            // index is in SelectedIndices.
            if (this.IsSelected(button))
            {
                this.SelectedIndices = this.DeselectButton(this.SelectedIndices, button, index);
            }
            else
            {
                if (!this.IsMultiSelect)
                {
                    // Clearing here works only because SelectButton reads the _selectedIndices
                    // field rather than its argument, so it builds on the emptied array. Example:
                    // selected [2], click index 3, single-select → [] → [3].
                    this.SelectedIndices = new int[0];
                }
                // In multi-select mode the index is appended to the end. Example: [2, 0] plus a
                // click on 3 gives [2, 0, 3]. Order is click order, not sorted.
                this.SelectedIndices = this.SelectButton(this.SelectedIndices, button, index);
            }

            // A single restyle applies the new selected and unselected colours to every button.
            this.UpdateButtonGroup();
            // The flag is cleared before the event is raised, so a handler that sets
            // SelectedIndices gets its normal restyle.
            this._duringToggle = false;
            if (SelectionChanged != null)
            {
                // The event args carry no indices; handlers read SelectedIndices, which is already
                // updated at this point.
                SelectionChanged(this, new ButtonGroupSelectionChangedEventArgs());
            }
        }

        /// <summary>
        /// Returns a new array made of the current selection without index, followed by index. The
        /// selectedIndices and button parameters are not read.
        /// </summary>
        private int[] SelectButton(int[] selectedIndices, Button button, int index)
        {
            // The array gets one extra slot. If index was already present, the filter leaves the
            // final slot unused and it stays 0.
            int[] newSelectedIndices = new int[Math.Max(0, this._selectedIndices.Length + 1)];
            int j = 0;
            for (int i = 0; i < this._selectedIndices.Length; i++)
            {
                if (this._selectedIndices[i] != index)
                {
                    newSelectedIndices[j] = this._selectedIndices[i];
                    j++;
                }
            }
            // The new index always goes right after the kept entries.
            newSelectedIndices[j] = index;

            return newSelectedIndices;
        }

        /// <summary>
        /// Returns a new array made of the current selection with every occurrence of index
        /// removed. The selectedIndices and button parameters are not read.
        /// </summary>
        private int[] DeselectButton(int[] selectedIndices, Button button, int index)
        {
            // The size assumes exactly one match. Example: [2, 0, 3] with index 0 gives a length
            // of 2, so the result is [2, 3]. Math.Max keeps an empty selection at length 0.
            int[] newSelectedIndices = new int[Math.Max(0, this._selectedIndices.Length - 1)];
            int j = 0;
            for (int i = 0; i < this._selectedIndices.Length; i++)
            {
                // If index occurs more than once, every occurrence is dropped, and the slots
                // beyond the kept entries stay 0.
                if (this._selectedIndices[i] != index)
                {
                    newSelectedIndices[j] = this._selectedIndices[i];
                    j++;
                }
            }

            return newSelectedIndices;
        }

		#endregion //SelectedIndices
		
		/// <summary>
		/// Gets or sets the View associated with this Model.
		/// </summary>
		[DontObfuscateAttribute()]
		protected internal IButtonGroupView View
		{
			// Set once in the constructor. Almost every update path calls into it without a null
			// check.
			get;
			set;
		}

		/// <summary>
		/// Called when a dependency property is changed.
		/// </summary>
		/// <param name="propertyName">Name of the property that was changed.</param>	
		/// <param name="oldValue">The old value.</param>
		/// <param name="newValue">The new value.</param>
		protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			// fire NotifyPropertyChanged event
			if (this.PropertyChanged != null)
				this.PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));

			// PropertyChanged listeners run before the internal reaction. So when a listener reads
			// a derived Actual* value, it still sees the value from before this change.
			this.PropertyUpdatedOverride(propertyName, oldValue, newValue);
		}

		/// <summary>
		/// Called when a dependency property is changed.
		/// </summary>
		/// <param name="propertyName">Name of the property that was changed.</param>
		/// <param name="oldValue">The old value.</param>
		/// <param name="newValue">The new value.</param>
		protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
		{
			// This is the dependency table. Each input property names which derived state is
			// recomputed when it changes.
			switch (propertyName)
			{
				case BaseThemePropertyName:
                    // The defaults are reloaded before the Actual* values are resolved, so a theme
                    // change takes effect in one pass. The reload uses the current ActualDensity
                    // for the corner radii.
                    this.UpdateDefaults(this.BaseTheme);
                    this.UpdateButtonGroupTheme();
                    break;

                // Style and colour inputs all funnel into one full re-resolution of the Actual*
                // values for the current DisplayType.
                case DisplayTypePropertyName:
                case ItemCornerRadiusPropertyName:
                case ItemBorderWidthPropertyName:
                case ItemBorderColorPropertyName:
                case ItemDisabledBorderColorPropertyName:
                case ItemBackgroundColorPropertyName:
                case ItemDisabledBackgroundColorPropertyName:
                case SelectedItemBackgroundColorPropertyName:
                case ItemTextColorPropertyName:
                case ItemDisabledTextColorPropertyName:
                case SelectedItemTextColorPropertyName:
                case ItemHoverBackgroundColorPropertyName:
                case SelectedItemHoverBackgroundColorPropertyName:
                case ItemHoverTextColorPropertyName:
                case SelectedItemHoverTextColorPropertyName:

                case OutlinedItemBorderColorPropertyName:
                case OutlinedItemDisabledBorderColorPropertyName:
                case OutlinedItemBackgroundColorPropertyName:
                case OutlinedItemDisabledBackgroundColorPropertyName:
                case OutlinedSelectedItemBackgroundColorPropertyName:
                case OutlinedItemTextColorPropertyName:
                case OutlinedItemDisabledTextColorPropertyName:
                case OutlinedSelectedItemTextColorPropertyName:
                case OutlinedItemHoverBackgroundColorPropertyName:
                case OutlinedSelectedItemHoverBackgroundColorPropertyName:
                case OutlinedItemHoverTextColorPropertyName:
                case OutlinedSelectedItemHoverTextColorPropertyName:

                case FlatItemBorderColorPropertyName:
                case FlatItemDisabledBorderColorPropertyName:
                case FlatItemBackgroundColorPropertyName:
                case FlatItemDisabledBackgroundColorPropertyName:
                case FlatSelectedItemBackgroundColorPropertyName:
                case FlatItemTextColorPropertyName:
                case FlatItemDisabledTextColorPropertyName:
                case FlatSelectedItemTextColorPropertyName:
                case FlatItemHoverBackgroundColorPropertyName:
                case FlatSelectedItemHoverBackgroundColorPropertyName:
                case FlatItemHoverTextColorPropertyName:
                case FlatSelectedItemHoverTextColorPropertyName:
                    // Each Actual* setter that sees a real change then restyles every button
                    // through the cases below. One theme pass can therefore restyle the buttons
                    // several times.
                    this.UpdateButtonGroupTheme();
                    break;


                // The resolved values are pushed onto the buttons.
                case ActualItemCornerRadiusPropertyName:
                case ActualItemBorderWidthPropertyName:
                case ActualItemHoverBackgroundColorPropertyName:
                case ActualItemHoverTextColorPropertyName:
                case ActualSelectedItemHoverBackgroundColorPropertyName:
                case ActualSelectedItemHoverTextColorPropertyName:
                case ActualItemBorderColorPropertyName:
                case ActualItemDisabledBorderColorPropertyName:
                case ActualItemDisabledBackgroundColorPropertyName:
                case ActualItemBackgroundColorPropertyName:
                case ActualItemTextColorPropertyName:
                case ActualItemDisabledTextColorPropertyName:
                case ActualSelectedItemTextColorPropertyName:
                case ActualSelectedItemBackgroundColorPropertyName:
                    this.UpdateButtonGroup();
                    break;

                case OrientationPropertyName:
                    // The view is resized before restyling, because the corner rounding depends on
                    // Orientation.
                    this.View.UpdateSize();
                    this.UpdateButtonGroup();
                    break;
                case DensityPropertyName:
                    // Automatic is resolved to Medium. Every other density passes through
                    // unchanged.
                    this.ActualDensity = (this.Density == Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Automatic
                        ? Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Medium
                        : this.Density);
                    break;

                case ActualDensityPropertyName:
                    // Only density is pushed here. The rest of the styling stays as it is.
                    for (int i = 0; i < this.Buttons.Count; i++)
                    {
                        this.Buttons[i].Density = this.ActualDensity;
                    }

                    break;

                case IsDisabledPropertyName:
                    // Every button follows the group-level flag. Individual buttons get their own
                    // value back only by changing the group's flag.
                    for (int i = 0; i < this.Buttons.Count; i++)
                    {
                        this.Buttons[i].IsDisabled = this.IsDisabled;
                    }
                    break;

                case SelectedIndicesPropertyName:
                    // Assignments made inside ToggleSelection skip this, because ToggleSelection
                    // restyles once itself. Assignments from outside restyle immediately.
                    if(!this._duringToggle)
                        this.UpdateButtonGroup();
                    break;
			}
		}

        /// <summary>
        /// Merges two corner sets. NaN in radius means "not set", so each NaN corner is taken from
        /// defaultRadius. Example: (NaN, 2, NaN, 2) with the defaults (4, 4, 4, 4) gives (4, 2, 4,
        /// 2).
        /// </summary>
        private CornerRadius CombineRadius(CornerRadius radius, CornerRadius defaultRadius)
        {
            return new CornerRadius(
                !double.IsNaN(radius.TopLeft) ? radius.TopLeft : defaultRadius.TopLeft,
                !double.IsNaN(radius.TopRight) ? radius.TopRight : defaultRadius.TopRight,
                !double.IsNaN(radius.BottomRight) ? radius.BottomRight : defaultRadius.BottomRight,
                !double.IsNaN(radius.BottomLeft) ? radius.BottomLeft : defaultRadius.BottomLeft);
        }

		/// <summary>
		/// Each Actual* value takes the Item* override when one is set, and otherwise the default
		/// for the current style. Null brushes and NaN numbers count as "not set".
		/// </summary>
		private void UpdateButtonGroupTheme()
		{
            // Any DisplayType other than Flat or Outlined leaves every Actual* value unchanged.
            switch (this.DisplayType)
            {
                case ButtonGroupDisplayStyle.Flat:
                    // NaN is the "unset" marker for doubles, matching the initial value of
                    // _itemCornerRadius.
                    this.ActualItemCornerRadius = !double.IsNaN(this.ItemCornerRadius) ? this.ItemCornerRadius : this.DefaultFlatItemCornerRadius;
                    this.ActualItemBackgroundColor = this.ItemBackgroundColor != null ? this.ItemBackgroundColor : this.DefaultFlatItemBackgroundColor;
                    this.ActualItemDisabledBackgroundColor = this.ItemDisabledBackgroundColor != null ? this.ItemDisabledBackgroundColor : this.DefaultFlatItemDisabledBackgroundColor;
                    this.ActualItemTextColor = this.ItemTextColor != null ? this.ItemTextColor : this.DefaultFlatItemTextColor;
                    this.ActualItemDisabledTextColor = this.ItemDisabledTextColor != null ? this.ItemDisabledTextColor : this.DefaultFlatItemDisabledTextColor;
                    this.ActualItemBorderColor = this.ItemBorderColor != null ? this.ItemBorderColor : this.DefaultFlatItemBorderColor;
                    this.ActualItemDisabledBorderColor = this.ItemDisabledBorderColor != null ? this.ItemDisabledBorderColor : this.DefaultFlatItemDisabledBorderColor;
                    this.ActualItemBorderWidth = !double.IsNaN(this.ItemBorderWidth) ? this.ItemBorderWidth : this.DefaultFlatItemBorderWidth;
                    this.ActualSelectedItemBackgroundColor = this.SelectedItemBackgroundColor != null ? this.SelectedItemBackgroundColor : this.DefaultFlatSelectedItemBackgroundColor;
                    this.ActualSelectedItemTextColor = this.SelectedItemTextColor != null ? this.SelectedItemTextColor : this.DefaultFlatSelectedItemTextColor;
                    this.ActualItemHoverBackgroundColor = this.ItemHoverBackgroundColor != null ? this.ItemHoverBackgroundColor : this.DefaultFlatItemHoverBackgroundColor;
                    this.ActualItemHoverTextColor = this.ItemHoverTextColor != null ? this.ItemHoverTextColor : this.DefaultFlatItemHoverTextColor;
                    this.ActualSelectedItemHoverBackgroundColor = this.SelectedItemHoverBackgroundColor != null ? this.SelectedItemHoverBackgroundColor : this.DefaultFlatSelectedItemHoverBackgroundColor;
                    this.ActualSelectedItemHoverTextColor = this.SelectedItemHoverTextColor != null ? this.SelectedItemHoverTextColor : this.DefaultFlatSelectedItemHoverTextColor;
                    break;
                case ButtonGroupDisplayStyle.Outlined:
                    this.ActualItemCornerRadius = !double.IsNaN(this.ItemCornerRadius) ? this.ItemCornerRadius : this.DefaultOutlinedItemCornerRadius;
                    this.ActualItemBackgroundColor = this.ItemBackgroundColor != null ? this.ItemBackgroundColor : this.DefaultOutlinedItemBackgroundColor;
                    this.ActualItemDisabledBackgroundColor = this.ItemDisabledBackgroundColor != null ? this.ItemDisabledBackgroundColor : this.DefaultOutlinedItemDisabledBackgroundColor;
                    this.ActualItemTextColor = this.ItemTextColor != null ? this.ItemTextColor : this.DefaultOutlinedItemTextColor;
                    this.ActualItemDisabledTextColor = this.ItemDisabledTextColor != null ? this.ItemDisabledTextColor : this.DefaultOutlinedItemDisabledTextColor;
                    this.ActualItemBorderColor = this.ItemBorderColor != null ? this.ItemBorderColor : this.DefaultOutlinedItemBorderColor;
                    this.ActualItemDisabledBorderColor = this.ItemDisabledBorderColor != null ? this.ItemDisabledBorderColor : this.DefaultOutlinedItemDisabledBorderColor;
                    this.ActualItemBorderWidth = !double.IsNaN(this.ItemBorderWidth) ? this.ItemBorderWidth : this.DefaultOutlinedItemBorderWidth;
                    this.ActualSelectedItemBackgroundColor = this.SelectedItemBackgroundColor != null ? this.SelectedItemBackgroundColor : this.DefaultOutlinedSelectedItemBackgroundColor;
                    this.ActualSelectedItemTextColor = this.SelectedItemTextColor != null ? this.SelectedItemTextColor : this.DefaultOutlinedSelectedItemTextColor;
                    this.ActualItemHoverBackgroundColor = this.ItemHoverBackgroundColor != null ? this.ItemHoverBackgroundColor : this.DefaultOutlinedItemHoverBackgroundColor;
                    this.ActualItemHoverTextColor = this.ItemHoverTextColor != null ? this.ItemHoverTextColor : this.DefaultOutlinedItemHoverTextColor;
                    this.ActualSelectedItemHoverBackgroundColor = this.SelectedItemHoverBackgroundColor != null ? this.SelectedItemHoverBackgroundColor : this.DefaultOutlinedSelectedItemHoverBackgroundColor;
                    this.ActualSelectedItemHoverTextColor = this.SelectedItemHoverTextColor != null ? this.SelectedItemHoverTextColor : this.DefaultOutlinedSelectedItemHoverTextColor;
                    break;
            }         
		}

        /// <summary>
        /// Reapplies the group's full styling to every button. It is safe to call repeatedly, since
        /// it only sets values derived from the current state.
        /// </summary>
        private void UpdateButtonGroup()
        {
            for (int i = 0; i < this.Buttons.Count; i++)
            {
                Button currentButton = this.Buttons[i];
                currentButton.Density = this.ActualDensity;

                // With a single button, only the first-button rule applies, so only its leading
                // corners are rounded and its trailing corners stay square.
                if (i == 0)
                {
                    this.UpdateFirstButtonCorners(currentButton);
                }
                else if (i == this.Buttons.Count - 1)
                {
                    this.UpdateLastButtonCorners(currentButton);
                }
                else
                {
                    this.UpdateMiddleButtonCorners(currentButton);
                }

                // Each button is always drawn flat, whatever the group's DisplayType. The group's
                // style reaches the buttons only through the colours and radii set below.
                currentButton.DisplayType = ButtonDisplayStyle.Flat;
                // The button's own focus styling is always switched off for members of the group.
                currentButton.IsFocusStyleEnabled = false;
                // The group's IsDisabled is forced onto the buttons only after it has been set at
                // least once. Until then each button keeps its own value.
                if (this._hasIsDisabledValue)
                {
                    currentButton.IsDisabled = this.IsDisabled;
                }

                currentButton.BorderColor = this.ActualItemBorderColor;
                currentButton.BorderWidth = this.ActualItemBorderWidth;
                currentButton.DisabledBorderColor = this.ActualItemDisabledBorderColor;
                currentButton.DisabledBackgroundColor = this.ActualItemDisabledBackgroundColor;
                currentButton.DisabledTextColor = this.ActualItemDisabledTextColor;

                // Alignment is left to the view, which receives each button after its colours are
                // set.
                this.View.UpdateButtonAlignment(currentButton);

                // The selection check uses IndexOf, so a button's look follows its position.
                // Moving buttons in the collection moves the selection highlight with the
                // positions.
                if (this.IsSelected(currentButton))
                {
                    currentButton.BackgroundColor = this.ActualSelectedItemBackgroundColor;
                    currentButton.TextColor = this.ActualSelectedItemTextColor;
                    currentButton.HoverBackgroundColor = this.ActualSelectedItemHoverBackgroundColor;
                    currentButton.HoverTextColor = this.ActualSelectedItemHoverTextColor;
                }
                else
                {
                    currentButton.BackgroundColor = this.ActualItemBackgroundColor;
                    currentButton.TextColor = this.ActualItemTextColor;
                    currentButton.HoverBackgroundColor = this.ActualItemHoverBackgroundColor;
                    currentButton.HoverTextColor = this.ActualItemHoverTextColor;
                }
            }
        }

        /// <summary>
        /// Linear in the number of selected indices for each call. A button that is not in Buttons
        /// has index -1 and is never matched unless -1 itself is stored in SelectedIndices.
        /// </summary>
        private bool IsSelected(Button button)
        {
            int index = this.Buttons.IndexOf(button);

            for (int i = 0; i < this.SelectedIndices.Length; i++)
            {
                if (this.SelectedIndices[i] == index)
                {
                    return true;
                }
            }
            return false;
        }

        private void UpdateMiddleButtonCorners(Button button)
        {
            // Inner buttons are fully square so that neighbouring edges meet flush.
            button.CornerRadius = new CornerRadius(0, 0, 0, 0);
        }

        /// <summary>
        /// Rounds only the trailing outer corners. CornerRadius order is TopLeft, TopRight,
        /// BottomRight, BottomLeft.
        /// </summary>
        private void UpdateLastButtonCorners(Button button)
        {
            if (this.Orientation == ButtonGroupOrientation.Vertical)
            {
                // Vertical groups round the bottom edge. For example, a radius of 4 gives (0, 0,
                // 4, 4).
                button.CornerRadius = new CornerRadius(0, 0, this.ActualItemCornerRadius, this.ActualItemCornerRadius);
            }
            else
            {
                // Horizontal groups round the right edge. For example, a radius of 4 gives (0, 4,
                // 4, 0).
                button.CornerRadius = new CornerRadius(0, this.ActualItemCornerRadius, this.ActualItemCornerRadius, 0);
            }
        }

        /// <summary>
        /// Rounds only the leading outer corners, in the same corner order as above.
        /// </summary>
        private void UpdateFirstButtonCorners(Button button)
        {
            if (this.Orientation == ButtonGroupOrientation.Vertical)
            {
                // Vertical groups round the top edge. For example, a radius of 4 gives (4, 4, 0,
                // 0).
                button.CornerRadius = new CornerRadius(this.ActualItemCornerRadius, this.ActualItemCornerRadius, 0, 0);
            }
            else
            {
                // Horizontal groups round the left edge. For example, a radius of 4 gives (4, 0,
                // 0, 4).
                button.CornerRadius = new CornerRadius(this.ActualItemCornerRadius, 0, 0, this.ActualItemCornerRadius);
            }
        }

        #region Defaults

        // This is to set right default for the ButtonGroup.Resolver for the initial theme
        // since the 'Resolver' is a static property and its initialization cannot depend on instance properties
        internal static Infragistics.Controls.Theming.Implementation.BaseControlTheme _initialTheme = Infragistics.Controls.Theming.Implementation.BaseControlTheme.Material_Light;

        // Default Outlined
        internal double DefaultOutlinedItemCornerRadius = ButtonGroup.Resolver.GetCornerRadius(_initialTheme, Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Medium, ButtonDisplayStyle.Outlined, "CornerRadius").TopLeft;
        /// <summary>
        /// Instance defaults start from the initial theme. Resolver is static, so it is ready
        /// before these field initializers run. UpdateDefaults replaces these values when BaseTheme
        /// changes.
        /// </summary>
        internal Brush DefaultOutlinedItemBackgroundColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "BackgroundColor");
        internal Brush DefaultOutlinedItemDisabledBackgroundColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "DisabledBackgroundColor");
        internal Brush DefaultOutlinedItemBorderColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "BorderColor");
        internal Brush DefaultOutlinedItemDisabledBorderColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "DisabledBorderColor");
        internal double DefaultOutlinedItemBorderWidth = ButtonGroup.Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Outlined, "BorderWidth");
        internal Brush DefaultOutlinedItemTextColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "TextColor");
        internal Brush DefaultOutlinedItemDisabledTextColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "DisabledTextColor");
        internal Brush DefaultOutlinedSelectedItemBackgroundColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "SelectedBackgroundColor");
        internal Brush DefaultOutlinedSelectedItemTextColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "SelectedTextColor");
        internal Brush DefaultOutlinedItemHoverBackgroundColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "HoverBackgroundColor");
        internal Brush DefaultOutlinedItemHoverTextColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "HoverTextColor");
        internal Brush DefaultOutlinedSelectedItemHoverBackgroundColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "HoverSelectedBackgroundColor");
        internal Brush DefaultOutlinedSelectedItemHoverTextColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "HoverSelectedTextColor");

        // Default Corners
        internal static double DefaultMaterialLightOutlinedItemCornerRadius = 4;
        /// <summary>
        /// Each theme has its own literal fallback. The Actual* field initializers below pick
        /// between these pairs according to _initialTheme.
        /// </summary>
        internal static double DefaultDenaliLightOutlinedItemCornerRadius = 3;

        // Default Backgrounds
        internal static System.Windows.Media.Brush DefaultMaterialLightOutlinedItemBackgroundColor = BrushUtil.FromArgb(255, 255, 255, 255);
        internal static System.Windows.Media.Brush DefaultDenaliLightOutlinedItemBackgroundColor = BrushUtil.FromArgb(0, 255, 255, 255);

        // Default Disabled backgrounds
        internal static System.Windows.Media.Brush DefaultMaterialLightOutlinedItemDisabledBackgroundColor = BrushUtil.FromArgb(10, 0, 0, 0);
        internal static System.Windows.Media.Brush DefaultDenaliLightOutlinedItemDisabledBackgroundColor = BrushUtil.FromArgb(10, 0, 0, 0);

        // Default Borders
        internal static System.Windows.Media.Brush DefaultMaterialLightOutlinedItemBorderColor = BrushUtil.FromArgb(255, 199, 199, 199);
        internal static System.Windows.Media.Brush DefaultDenaliLightOutlinedItemBorderColor = BrushUtil.FromArgb(255, 33, 150, 243);

        // Default Disabled Borders
        internal static System.Windows.Media.Brush DefaultMaterialLightOutlinedItemDisabledBorderColor = BrushUtil.FromArgb(255, 199, 199, 199);
        internal static System.Windows.Media.Brush DefaultDenaliLightOutlinedItemDisabledBorderColor = BrushUtil.FromArgb(255, 199, 199, 199);

        // Default border width
        internal static double DefaultMaterialLightOutlinedItemBorderWidth = 1;
        internal static double DefaultDenaliLightOutlinedItemBorderWidth = 1;

        // Default Texts
        internal static System.Windows.Media.Brush DefaultMaterialLightOutlinedItemTextColor = BrushUtil.FromArgb(255, 0, 0, 0);
        internal static System.Windows.Media.Brush DefaultDenaliLightOutlinedItemTextColor = BrushUtil.FromArgb(255, 33, 150, 243);

        // Default Disabled TextColors
        internal static System.Windows.Media.Brush DefaultMaterialLightOutlinedItemDisabledTextColor = BrushUtil.FromArgb(66, 0, 0, 0);
        internal static System.Windows.Media.Brush DefaultDenaliLightOutlinedItemDisabledTextColor = BrushUtil.FromArgb(66, 0, 0, 0);

        // Default Selected Backgrounds
        internal static System.Windows.Media.Brush DefaultMaterialLightOutlinedSelectedItemBackgroundColor = BrushUtil.FromArgb(60, 0, 0, 0);
        internal static System.Windows.Media.Brush DefaultDenaliLightOutlinedSelectedItemBackgroundColor = BrushUtil.FromArgb(255, 33, 150, 243);

        // Default Selected TextColors
        internal static System.Windows.Media.Brush DefaultMaterialLightOutlinedSelectedItemTextColor = BrushUtil.FromArgb(255, 0, 0, 0);
        internal static System.Windows.Media.Brush DefaultDenaliLightOutlinedSelectedItemTextColor = BrushUtil.FromArgb(255, 255, 255, 255);

        // Default Hover Backgrounds
        internal static System.Windows.Media.Brush DefaultMaterialLightOutlinedItemHoverBackgroundColor = BrushUtil.FromArgb(30, 0, 0, 0);
        internal static System.Windows.Media.Brush DefaultDenaliLightOutlinedItemHoverBackgroundColor = BrushUtil.FromArgb(26, 33, 150, 243);

        // Default Hover Text colors
        internal static System.Windows.Media.Brush DefaultMaterialLightOutlinedItemHoverTextColor = BrushUtil.FromArgb(255, 0, 0, 0);
        internal static System.Windows.Media.Brush DefaultDenaliLightOutlinedItemHoverTextColor = BrushUtil.FromArgb(255, 33, 150, 243);

        // Default Selected Hover Backgrounds
        internal static System.Windows.Media.Brush DefaultMaterialLightOutlinedSelectedItemHoverBackgroundColor = BrushUtil.FromArgb(96, 0, 0, 0);
        internal static System.Windows.Media.Brush DefaultDenaliLightOutlinedSelectedItemHoverBackgroundColor = BrushUtil.FromArgb(255, 33, 150, 243);

        // Default Selected Hover Texts
        internal static System.Windows.Media.Brush DefaultMaterialLightOutlinedSelectedItemHoverTextColor = BrushUtil.FromArgb(255, 0, 0, 0);
        internal static System.Windows.Media.Brush DefaultDenaliLightOutlinedSelectedItemHoverTextColor = BrushUtil.FromArgb(255, 255, 255, 255);

        // Default Flat
        internal double DefaultFlatItemCornerRadius = ButtonGroup.Resolver.GetCornerRadius(_initialTheme, Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Medium, ButtonDisplayStyle.Flat, "CornerRadius").TopLeft;
        internal Brush DefaultFlatItemBackgroundColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "BackgroundColor");
        internal Brush DefaultFlatItemDisabledBackgroundColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "DisabledBackgroundColor");
        internal Brush DefaultFlatItemBorderColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "BorderColor");
        internal Brush DefaultFlatItemDisabledBorderColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "DisabledBorderColor");
        internal double DefaultFlatItemBorderWidth = ButtonGroup.Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Flat, "BorderWidth");
        internal Brush DefaultFlatItemTextColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "TextColor");
        internal Brush DefaultFlatItemDisabledTextColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "DisabledTextColor");
        internal Brush DefaultFlatSelectedItemBackgroundColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "SelectedBackgroundColor");
        internal Brush DefaultFlatSelectedItemTextColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "SelectedTextColor");
        internal Brush DefaultFlatItemHoverBackgroundColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "HoverBackgroundColor");
        internal Brush DefaultFlatItemHoverTextColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "HoverTextColor");
        internal Brush DefaultFlatSelectedItemHoverBackgroundColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "HoverSelectedBackgroundColor");
        internal Brush DefaultFlatSelectedItemHoverTextColor = ButtonGroup.Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "HoverSelectedTextColor");

        // Default Corners
        internal static double DefaultMaterialLightFlatItemCornerRadius= 4;
        internal static double DefaultDenaliLightFlatItemCornerRadius = 0;

        // Default backgrounds
        internal static System.Windows.Media.Brush DefaultMaterialLightFlatItemBackgroundColor = BrushUtil.FromArgb(0, 255, 255, 255);
        internal static System.Windows.Media.Brush DefaultDenaliLightFlatItemBackgroundColor = BrushUtil.FromArgb(0, 255, 255, 255);

        // Default disabled backgrounds
        internal static System.Windows.Media.Brush DefaultMaterialLightFlatItemDisabledBackgroundColor = BrushUtil.FromArgb(10, 0, 0, 0);
        internal static System.Windows.Media.Brush DefaultDenaliLightFlatItemDisabledBackgroundColor = BrushUtil.FromArgb(10, 0, 0, 0);
        
        // Default Borders
        internal static System.Windows.Media.Brush DefaultMaterialLightFlatItemBorderColor = BrushUtil.FromArgb(0, 0, 0, 0);
        internal static System.Windows.Media.Brush DefaultDenaliLightFlatItemBorderColor = BrushUtil.FromArgb(0, 0, 0, 0);

        // Default Disabled Borders
        internal static System.Windows.Media.Brush DefaultMaterialLightFlatItemDisabledBorderColor = BrushUtil.FromArgb(255, 199, 199, 199);
        internal static System.Windows.Media.Brush DefaultDenaliLightFlatItemDisabledBorderColor = BrushUtil.FromArgb(0, 0, 0, 0);

        // Default border width
        internal static double DefaultMaterialLightFlatItemBorderWidth = 0;
        internal static double DefaultDenaliLightFlatItemBorderWidth = 0;

        // Default Texts
        internal static System.Windows.Media.Brush DefaultMaterialLightFlatItemTextColor = BrushUtil.FromArgb(255, 228, 28, 119);
        internal static System.Windows.Media.Brush DefaultDenaliLightFlatItemTextColor = BrushUtil.FromArgb(255, 119, 119, 119);

        // Default Disabled TextColors
        internal static System.Windows.Media.Brush DefaultMaterialLightFlatItemDisabledTextColor = BrushUtil.FromArgb(66, 0, 0, 0);
        internal static System.Windows.Media.Brush DefaultDenaliLightFlatItemDisabledTextColor = BrushUtil.FromArgb(66, 0, 0, 0);

        // Default Selected Backgrounds
        internal static System.Windows.Media.Brush DefaultMaterialLightFlatSelectedItemBackgroundColor = BrushUtil.FromArgb(30, 228, 28, 119);
        internal static System.Windows.Media.Brush DefaultDenaliLightFlatSelectedItemBackgroundColor = BrushUtil.FromArgb(26, 33, 150, 243);

        // Default Selected TextColors
        internal static System.Windows.Media.Brush DefaultMaterialLightFlatSelectedItemTextColor = BrushUtil.FromArgb(255, 228, 28, 119);
        internal static System.Windows.Media.Brush DefaultDenaliLightFlatSelectedItemTextColor = BrushUtil.FromArgb(255, 33, 150, 243);

        // Default Hover Backgrounds
        internal static System.Windows.Media.Brush DefaultMaterialLightFlatItemHoverBackgroundColor = BrushUtil.FromArgb(13, 228, 28, 119);
        internal static System.Windows.Media.Brush DefaultDenaliLightFlatItemHoverBackgroundColor = BrushUtil.FromArgb(10, 33, 150, 243);

        // Default Hover Texts
        internal static System.Windows.Media.Brush DefaultMaterialLightFlatItemHoverTextColor = BrushUtil.FromArgb(255, 228, 28, 119);
        internal static System.Windows.Media.Brush DefaultDenaliLightFlatItemHoverTextColor = BrushUtil.FromArgb(255, 119, 119, 119);

        // Default Selected Hover Backgrounds
        internal static System.Windows.Media.Brush DefaultMaterialLightFlatSelectedItemHoverBackgroundColor = BrushUtil.FromArgb(30, 228, 28, 119);
        internal static System.Windows.Media.Brush DefaultDenaliLightFlatSelectedItemHoverBackgroundColor = BrushUtil.FromArgb(26, 33, 150, 243);

        // Default Selected Hover Texts
        internal static System.Windows.Media.Brush DefaultMaterialLightFlatSelectedItemHoverTextColor = BrushUtil.FromArgb(255, 228, 28, 119);  // same as normal text
        internal static System.Windows.Media.Brush DefaultDenaliLightFlatSelectedItemHoverTextColor = BrushUtil.FromArgb(255, 33, 150, 243);

        /// <summary>
        /// Maps each base theme to the button theme that supplies its defaults. Both Metro themes
        /// reuse the Slingshot themes, and Material_Light is the fallback. This static is declared
        /// after the static Default* brushes, so under C# textual initialisation order they already
        /// exist when it runs.
        /// </summary>
        internal static ThemeResolver Resolver = new ThemeResolver(new Dictionary<Infragistics.Controls.Theming.Implementation.BaseControlTheme, Theme>
        {
            { Infragistics.Controls.Theming.Implementation.BaseControlTheme.Material_Light, Button.MaterialLightTheme },
            { Infragistics.Controls.Theming.Implementation.BaseControlTheme.Denali_Light, Button.DenaliLightTheme },
            { Infragistics.Controls.Theming.Implementation.BaseControlTheme.Slingshot_Light, Button.SlingshotLightTheme },
            { Infragistics.Controls.Theming.Implementation.BaseControlTheme.Slingshot_Dark, Button.SlingshotDarkTheme },
            { Infragistics.Controls.Theming.Implementation.BaseControlTheme.Metro_Light, Button.SlingshotLightTheme },
            { Infragistics.Controls.Theming.Implementation.BaseControlTheme.Metro_Dark, Button.SlingshotDarkTheme },
        }, Infragistics.Controls.Theming.Implementation.BaseControlTheme.Material_Light);

        /// <summary>
        /// Reloads every style default for the given theme. The corner radii use the current
        /// _actualDensity, but nothing in this class calls this method again when only the density
        /// changes.
        /// </summary>
        private void UpdateDefaults(Infragistics.Controls.Theming.Implementation.BaseControlTheme theme)
        {
            // Only the TopLeft value of the resolved corner set is used. The group applies that
            // single radius to each outer corner it rounds.
            this.DefaultOutlinedItemCornerRadius = ButtonGroup.Resolver.GetCornerRadius(theme, this._actualDensity, ButtonDisplayStyle.Outlined, "CornerRadius").TopLeft;
            this.DefaultOutlinedItemBackgroundColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "BackgroundColor");
            this.DefaultOutlinedItemDisabledBackgroundColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "DisabledBackgroundColor");
            this.DefaultOutlinedItemBorderColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "BorderColor");
            this.DefaultOutlinedItemDisabledBorderColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "DisabledBorderColor");
            this.DefaultOutlinedItemBorderWidth = ButtonGroup.Resolver.GetDoubleValue(theme, ButtonDisplayStyle.Outlined, "BorderWidth");
            this.DefaultOutlinedItemTextColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "TextColor");
            this.DefaultOutlinedItemDisabledTextColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "DisabledTextColor");
            this.DefaultOutlinedSelectedItemBackgroundColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "SelectedBackgroundColor");
            this.DefaultOutlinedSelectedItemTextColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "SelectedTextColor");
            this.DefaultOutlinedItemHoverBackgroundColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "HoverBackgroundColor");
            this.DefaultOutlinedItemHoverTextColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "HoverTextColor");
            this.DefaultOutlinedSelectedItemHoverBackgroundColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "HoverSelectedBackgroundColor");
            this.DefaultOutlinedSelectedItemHoverTextColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "HoverSelectedTextColor");
            this.DefaultFlatItemCornerRadius = ButtonGroup.Resolver.GetCornerRadius(theme, this._actualDensity, ButtonDisplayStyle.Flat, "CornerRadius").TopLeft;
            this.DefaultFlatItemBackgroundColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "BackgroundColor");
            this.DefaultFlatItemDisabledBackgroundColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "DisabledBackgroundColor");
            this.DefaultFlatItemBorderColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "BorderColor");
            this.DefaultFlatItemDisabledBorderColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "DisabledBorderColor");
            this.DefaultFlatItemBorderWidth = ButtonGroup.Resolver.GetDoubleValue(theme, ButtonDisplayStyle.Flat, "BorderWidth");
            this.DefaultFlatItemTextColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "TextColor");
            this.DefaultFlatItemDisabledTextColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "DisabledTextColor");
            this.DefaultFlatSelectedItemBackgroundColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "SelectedBackgroundColor");
            this.DefaultFlatSelectedItemTextColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "SelectedTextColor");
            this.DefaultFlatItemHoverBackgroundColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "HoverBackgroundColor");
            this.DefaultFlatItemHoverTextColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "HoverTextColor");
            this.DefaultFlatSelectedItemHoverBackgroundColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "HoverSelectedBackgroundColor");
            this.DefaultFlatSelectedItemHoverTextColor = ButtonGroup.Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "HoverSelectedTextColor");

        }
        #endregion //Defaults

        #region ActualItemCornerRadius

        /// <summary>
        /// Identifies the <see cref="ActualItemCornerRadius"/> property.
        /// </summary>
        internal const string ActualItemCornerRadiusPropertyName = "ActualItemCornerRadius";
        /// <summary>
        /// Seeded from the initial theme's outlined default so the first restyle already has a
        /// radius, even before any theme pass runs.
        /// </summary>
        private double _actualItemCornerRadius = ThemeResolver.ResolveDouble(ButtonGroup._initialTheme,
            DefaultMaterialLightOutlinedItemCornerRadius,
            DefaultDenaliLightOutlinedItemCornerRadius);

        /// <summary>
        /// Gets the value for the ActualItemCornerRadius property.
        /// </summary>
        /// <value>The corner radius of the border of the buttons of the button group.</value>
        /// <p class="body">That property sets the actual corner radius to use for the control.</p>
        public double ActualItemCornerRadius
        {
            get { return this._actualItemCornerRadius; }
            private set
            {
                double oldValue = this._actualItemCornerRadius;
                this._actualItemCornerRadius = value;

                // Double comparison: NaN never equals itself, so assigning NaN here would notify
                // every time.
                if (oldValue != this._actualItemCornerRadius)
                {
                    this.OnPropertyChanged(ActualItemCornerRadiusPropertyName, oldValue, value);
                }
            }
        }

        #endregion //ActualItemCornerRadius

        #region ActualItemBackgroundColor

        /// <summary>
        /// Identifies the <see cref="ActualItemBackgroundColor"/> property.
        /// </summary>
        internal const string ActualItemBackgroundColorPropertyName = "ActualItemBackgroundColor";
        /// <summary>
        /// Seeded for the initial theme's outlined style, because DisplayType starts as Outlined.
        /// </summary>
        private System.Windows.Media.Brush _actualItemBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme,
            DefaultMaterialLightOutlinedItemBackgroundColor,
            DefaultDenaliLightOutlinedItemBackgroundColor);

        /// <summary>
        /// Gets the value for the ActualItemBackgroundColor property.
        /// </summary>
        /// <value>The background color of the buttons of the button group.</value>
        /// <p class="body">That property sets the actual background color to use for the control.</p>
        public System.Windows.Media.Brush ActualItemBackgroundColor
        {
            get { return this._actualItemBackgroundColor; }
            private set
            {
                System.Windows.Media.Brush oldValue = this._actualItemBackgroundColor;
                this._actualItemBackgroundColor = value;

                // Brushes are compared by reference. A new brush with the same colour still
                // notifies and restyles every button.
                if (oldValue != this._actualItemBackgroundColor)
                {
                    this.OnPropertyChanged(ActualItemBackgroundColorPropertyName, oldValue, value);
                }
            }
        }

        #endregion //ActualItemBackgroundColor

        #region ActualItemDisabledBackgroundColor

        /// <summary>
        /// Identifies the <see cref="ActualItemDisabledBackgroundColor"/> property.
        /// </summary>
        internal const string ActualItemDisabledBackgroundColorPropertyName = "ActualItemDisabledBackgroundColor";
        private System.Windows.Media.Brush _actualItemDisabledBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme,
            DefaultMaterialLightOutlinedItemDisabledBackgroundColor,
            DefaultDenaliLightOutlinedItemDisabledBackgroundColor);

        /// <summary>
        /// Gets the value for the ActualItemDisabledBackgroundColor property.
        /// </summary>
        /// <value>The disabled background color of the buttons of the button group.</value>
        /// <p class="body">That property sets the actual disabled background color to use for the control.</p>
        public System.Windows.Media.Brush ActualItemDisabledBackgroundColor
        {
            get { return this._actualItemDisabledBackgroundColor; }
            private set
            {
                System.Windows.Media.Brush oldValue = this._actualItemDisabledBackgroundColor;
                this._actualItemDisabledBackgroundColor = value;

                if (oldValue != this._actualItemDisabledBackgroundColor)
                {
                    this.OnPropertyChanged(ActualItemDisabledBackgroundColorPropertyName, oldValue, value);
                }
            }
        }

        #endregion //ActualItemDisabledBackgroundColor

        #region ActualItemTextColor

        /// <summary>
        /// Identifies the <see cref="ActualItemTextColor"/> property.
        /// </summary>
        internal const string ActualItemTextColorPropertyName = "ActualItemTextColor";
        private System.Windows.Media.Brush _actualItemTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme,
            DefaultMaterialLightOutlinedItemTextColor,
            DefaultDenaliLightOutlinedItemTextColor);

        /// <summary>
        /// Gets the value for the ActualItemTextColor property.
        /// </summary>
        /// <value>The text color of the buttons of the button group.</value>
        /// <p class="body">That property sets the actual text color to use for the control.</p>
        public System.Windows.Media.Brush ActualItemTextColor
        {
            get { return this._actualItemTextColor; }
            private set
            {
                System.Windows.Media.Brush oldValue = this._actualItemTextColor;
                this._actualItemTextColor = value;

                if (oldValue != this._actualItemTextColor)
                {
                    this.OnPropertyChanged(ActualItemTextColorPropertyName, oldValue, value);
                }
            }
        }

        #endregion //ActualItemTextColor

        #region ActualItemDisabledTextColor

        /// <summary>
        /// Identifies the <see cref="ActualItemDisabledTextColor"/> property.
        /// </summary>
        internal const string ActualItemDisabledTextColorPropertyName = "ActualItemDisabledTextColor";
        private System.Windows.Media.Brush _actualItemDisabledTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme,
            DefaultMaterialLightOutlinedItemDisabledTextColor,
            DefaultDenaliLightOutlinedItemDisabledTextColor);

        /// <summary>
        /// Gets the value for the ActualItemDisabledTextColor property.
        /// </summary>
        /// <value>The disabled text color of the buttons of the button group.</value>
        /// <p class="body">That property sets the actual disabled text color to use for the control.</p>
        public System.Windows.Media.Brush ActualItemDisabledTextColor
        {
            get { return this._actualItemDisabledTextColor; }
            private set
            {
                System.Windows.Media.Brush oldValue = this._actualItemDisabledTextColor;
                this._actualItemDisabledTextColor = value;

                if (oldValue != this._actualItemDisabledTextColor)
                {
                    this.OnPropertyChanged(ActualItemDisabledTextColorPropertyName, oldValue, value);
                }
            }
        }

        #endregion //ActualItemDisabledTextColor

        #region ActualItemBorderColor

        /// <summary>
        /// Identifies the <see cref="ActualItemBorderColor"/> property.
        /// </summary>
        internal const string ActualItemBorderColorPropertyName = "ActualItemBorderColor";
        private System.Windows.Media.Brush _actualItemBorderColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme,
            DefaultMaterialLightOutlinedItemBorderColor,
            DefaultDenaliLightOutlinedItemBorderColor);

        /// <summary>
        /// Gets the value for the ActualItemBorderColor property.
        /// </summary>
        /// <value>The border color of the buttons of the button group.</value>
        /// <p class="body">That property sets the actual border color to use for the control.</p>
        public System.Windows.Media.Brush ActualItemBorderColor
        {
            get { return this._actualItemBorderColor; }
            private set
            {
                System.Windows.Media.Brush oldValue = this._actualItemBorderColor;
                this._actualItemBorderColor = value;

                if (oldValue != this._actualItemBorderColor)
                {
                    this.OnPropertyChanged(ActualItemBorderColorPropertyName, oldValue, value);
                }
            }
        }

        #endregion //ActualItemBorderColor

        #region ActualItemDisabledBorderColor

        /// <summary>
        /// Identifies the <see cref="ActualItemDisabledBorderColor"/> property.
        /// </summary>
        internal const string ActualItemDisabledBorderColorPropertyName = "ActualItemDisabledBorderColor";
        private System.Windows.Media.Brush _actualItemDisabledBorderColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme,
            DefaultMaterialLightOutlinedItemDisabledBorderColor,
            DefaultDenaliLightOutlinedItemDisabledBorderColor);

        /// <summary>
        /// Gets the value for the ActualItemDisabledBorderColor property.
        /// </summary>
        /// <value>The disabled border color of the buttons of the button group.</value>
        /// <p class="body">That property sets the actual disabled border color to use for the control.</p>
        public System.Windows.Media.Brush ActualItemDisabledBorderColor
        {
            get { return this._actualItemDisabledBorderColor; }
            private set
            {
                System.Windows.Media.Brush oldValue = this._actualItemDisabledBorderColor;
                this._actualItemDisabledBorderColor = value;

                if (oldValue != this._actualItemDisabledBorderColor)
                {
                    this.OnPropertyChanged(ActualItemDisabledBorderColorPropertyName, oldValue, value);
                }
            }
        }

        #endregion //ActualItemDisabledBorderColor

        #region ActualItemBorderWidth

        /// <summary>
        /// Identifies the <see cref="ActualItemBorderWidth"/> property.
        /// </summary>
        internal const string ActualItemBorderWidthPropertyName = "ActualItemBorderWidth";
        private double _actualItemBorderWidth = ThemeResolver.ResolveDouble(ButtonGroup._initialTheme,
            DefaultMaterialLightOutlinedItemBorderWidth,
            DefaultDenaliLightOutlinedItemBorderWidth);

        /// <summary>
        /// Gets the value for the ActualItemBorderWidth property.
        /// </summary>
        /// <value>The border width of the buttons of the button group.</value>
        /// <p class="body">That property sets the actual border width to use for the control.</p>
        public double ActualItemBorderWidth
        {
            get { return this._actualItemBorderWidth; }
            private set
            {
                double oldValue = this._actualItemBorderWidth;
                this._actualItemBorderWidth = value;

                if (oldValue != this._actualItemBorderWidth)
                {
                    this.OnPropertyChanged(ActualItemBorderWidthPropertyName, oldValue, value);
                }
            }
        }

        #endregion //ActualItemBorderWidth

        #region ActualSelectedItemBackgroundColor

        /// <summary>
        /// Identifies the <see cref="ActualSelectedItemBackgroundColor"/> property.
        /// </summary>
        internal const string ActualSelectedItemBackgroundColorPropertyName = "ActualSelectedItemBackgroundColor";
        private System.Windows.Media.Brush _actualSelectedItemBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme,
            DefaultMaterialLightOutlinedSelectedItemBackgroundColor,
            DefaultDenaliLightOutlinedSelectedItemBackgroundColor);

        /// <summary>
        /// Gets the value for the ActualSelectedItemBackgroundColor property.
        /// </summary>
        /// <value>The selected background color of the buttons of the button group.</value>
        /// <p class="body">That property sets the actual selected background color to use for the control.</p>
        public System.Windows.Media.Brush ActualSelectedItemBackgroundColor
        {
            get { return this._actualSelectedItemBackgroundColor; }
            private set
            {
                System.Windows.Media.Brush oldValue = this._actualSelectedItemBackgroundColor;
                this._actualSelectedItemBackgroundColor = value;

                if (oldValue != this._actualSelectedItemBackgroundColor)
                {
                    this.OnPropertyChanged(ActualSelectedItemBackgroundColorPropertyName, oldValue, value);
                }
            }
        }

        #endregion //ActualSelectedItemBackgroundColor

        #region ActualSelectedItemTextColor

        /// <summary>
        /// Identifies the <see cref="ActualSelectedItemTextColor"/> property.
        /// </summary>
        internal const string ActualSelectedItemTextColorPropertyName = "ActualSelectedItemTextColor";
        private System.Windows.Media.Brush _actualSelectedItemTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme,
            DefaultMaterialLightOutlinedSelectedItemTextColor,
            DefaultDenaliLightOutlinedSelectedItemTextColor);

        /// <summary>
        /// Gets the value for the ActualSelectedItemTextColor property.
        /// </summary>
        /// <value>The selected text color of the buttons of the button group.</value>
        /// <p class="body">That property sets the actual selected text color to use for the control.</p>
        public System.Windows.Media.Brush ActualSelectedItemTextColor
        {
            get { return this._actualSelectedItemTextColor; }
            private set
            {
                System.Windows.Media.Brush oldValue = this._actualSelectedItemTextColor;
                this._actualSelectedItemTextColor = value;

                if (oldValue != this._actualSelectedItemTextColor)
                {
                    this.OnPropertyChanged(ActualSelectedItemTextColorPropertyName, oldValue, value);
                }
            }
        }

        #endregion //ActualSelectedItemTextColor

        #region ActualItemHoverBackgroundColor

        /// <summary>
        /// Identifies the <see cref="ActualItemHoverBackgroundColor"/> property.
        /// </summary>
        internal const string ActualItemHoverBackgroundColorPropertyName = "ActualItemHoverBackgroundColor";
        private System.Windows.Media.Brush _actualItemHoverBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme,
            DefaultMaterialLightOutlinedItemHoverBackgroundColor,
            DefaultDenaliLightOutlinedItemHoverBackgroundColor);

        /// <summary>
        /// Gets the value for the ActualItemHoverBackgroundColor property.
        /// </summary>
        /// <value>The hover background color of the buttons of the button group.</value>
        /// <p class="body">That property sets the actual hover background color to use for the control.</p>
        public System.Windows.Media.Brush ActualItemHoverBackgroundColor
        {
            get { return this._actualItemHoverBackgroundColor; }
            private set
            {
                System.Windows.Media.Brush oldValue = this._actualItemHoverBackgroundColor;
                this._actualItemHoverBackgroundColor = value;

                if (oldValue != this._actualItemHoverBackgroundColor)
                {
                    this.OnPropertyChanged(ActualItemHoverBackgroundColorPropertyName, oldValue, value);
                }
            }
        }

        #endregion //ActualItemHoverBackgroundColor

        #region ActualItemHoverTextColor

        /// <summary>
        /// Identifies the <see cref="ActualItemHoverTextColor"/> property.
        /// </summary>
        internal const string ActualItemHoverTextColorPropertyName = "ActualItemHoverTextColor";
        private System.Windows.Media.Brush _actualItemHoverTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme,
            DefaultMaterialLightOutlinedItemHoverTextColor,
            DefaultDenaliLightOutlinedItemHoverTextColor);

        /// <summary>
        /// Gets the value for the ActualItemHoverTextColor property.
        /// </summary>
        /// <value>The hover text color of the buttons of the button group.</value>
        /// <p class="body">That property sets the actual hover text color to use for the control.</p>
        public System.Windows.Media.Brush ActualItemHoverTextColor
        {
            get { return this._actualItemHoverTextColor; }
            private set
            {
                System.Windows.Media.Brush oldValue = this._actualItemHoverTextColor;
                this._actualItemHoverTextColor = value;

                if (oldValue != this._actualItemHoverTextColor)
                {
                    this.OnPropertyChanged(ActualItemHoverTextColorPropertyName, oldValue, value);
                }
            }
        }

        #endregion //ActualItemHoverTextColor

        #region ActualSelectedItemHoverBackgroundColor

        /// <summary>
        /// Identifies the <see cref="ActualSelectedItemHoverBackgroundColor"/> property.
        /// </summary>
        internal const string ActualSelectedItemHoverBackgroundColorPropertyName = "ActualSelectedItemHoverBackgroundColor";
        private System.Windows.Media.Brush _actualSelectedItemHoverBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme,
            DefaultMaterialLightOutlinedSelectedItemHoverBackgroundColor,
            DefaultDenaliLightOutlinedSelectedItemHoverBackgroundColor);

        /// <summary>
        /// Gets the value for the ActualSelectedItemHoverBackgroundColor property.
        /// </summary>
        /// <value>The selected hover background color of the buttons of the button group.</value>
        /// <p class="body">That property sets the actual selected hover background color to use for the control.</p>
        public System.Windows.Media.Brush ActualSelectedItemHoverBackgroundColor
        {
            get { return this._actualSelectedItemHoverBackgroundColor; }
            private set
            {
                System.Windows.Media.Brush oldValue = this._actualSelectedItemHoverBackgroundColor;
                this._actualSelectedItemHoverBackgroundColor = value;

                if (oldValue != this._actualSelectedItemHoverBackgroundColor)
                {
                    this.OnPropertyChanged(ActualSelectedItemHoverBackgroundColorPropertyName, oldValue, value);
                }
            }
        }

        #endregion //ActualSelectedItemHoverBackgroundColor

        #region ActualSelectedItemHoverTextColor

        /// <summary>
        /// Identifies the <see cref="ActualSelectedItemHoverTextColor"/> property.
        /// </summary>
        internal const string ActualSelectedItemHoverTextColorPropertyName = "ActualSelectedItemHoverTextColor";
        private System.Windows.Media.Brush _actualSelectedItemHoverTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme,
            DefaultMaterialLightOutlinedSelectedItemHoverTextColor,
            DefaultDenaliLightOutlinedSelectedItemHoverTextColor);

        /// <summary>
        /// Gets the value for the ActualSelectedItemHoverTextColor property.
        /// </summary>
        /// <value>The selected hover text color of the buttons of the button group.</value>
        /// <p class="body">That property sets the actual selected hover text color to use for the control.</p>
        public System.Windows.Media.Brush ActualSelectedItemHoverTextColor
        {
            get { return this._actualSelectedItemHoverTextColor; }
            private set
            {
                System.Windows.Media.Brush oldValue = this._actualSelectedItemHoverTextColor;
                this._actualSelectedItemHoverTextColor = value;

                if (oldValue != this._actualSelectedItemHoverTextColor)
                {
                    this.OnPropertyChanged(ActualSelectedItemHoverTextColorPropertyName, oldValue, value);
                }
            }
        }
        #endregion //ActualSelectedItemHoverTextColor

		#region ItemCornerRadius

		/// <summary>
		/// Identifies the <see cref="ItemCornerRadius"/> property.
		/// </summary>
		internal const string ItemCornerRadiusPropertyName = "ItemCornerRadius";
		/// <summary>
		/// NaN means "use the style's theme default" in UpdateButtonGroupTheme.
		/// </summary>
		private double _itemCornerRadius = double.NaN;

		/// <summary>
		/// Gets or sets the value for the ItemCornerRadius property.
		/// </summary>
		/// <value>The ItemCornerRadius.</value>
		/// <p class="body">That property sets the corner radius of the border of the buttons of the button group.</p>
		public double ItemCornerRadius
		{
			get { return this._itemCornerRadius; }
			set
			{
				double oldValue = this._itemCornerRadius;
				this._itemCornerRadius = value;

                // If the radius is NaN, setting NaN again still notifies, because NaN compares
                // unequal to itself. A change to this property re-resolves the Actual* values
                // through the switch in PropertyUpdatedOverride.
                if (oldValue != this._itemCornerRadius)
                {
                    this.OnPropertyChanged(ItemCornerRadiusPropertyName, oldValue, value);
                }
			}
		}

		#endregion //ItemCornerRadius

		#region ItemBackgroundColor

		/// <summary>
		/// Identifies the <see cref="ItemBackgroundColor"/> property.
		/// </summary>
		internal const string ItemBackgroundColorPropertyName = "ItemBackgroundColor";
		/// <summary>
		/// Null means "use the style's theme default".
		/// </summary>
		private System.Windows.Media.Brush _itemBackgroundColor;

		/// <summary>
		/// Gets or sets the value for the ItemBackgroundColor property.
		/// </summary>
		/// <value>The ItemBackgroundColor.</value>
		/// <p class="body">That property sets the background color of the buttons of the button group.</p>
		public System.Windows.Media.Brush ItemBackgroundColor
		{
			get { return this._itemBackgroundColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._itemBackgroundColor;
				this._itemBackgroundColor = value;

                if (oldValue != this._itemBackgroundColor)
                {
                    this.OnPropertyChanged(ItemBackgroundColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //ItemBackgroundColor
		#region ItemDisabledBackgroundColor

		/// <summary>
		/// Identifies the <see cref="ItemDisabledBackgroundColor"/> property.
		/// </summary>
		internal const string ItemDisabledBackgroundColorPropertyName = "ItemDisabledBackgroundColor";
		private System.Windows.Media.Brush _itemDisabledBackgroundColor;

		/// <summary>
		/// Gets or sets the value for the ItemDisabledBackgroundColor property.
		/// </summary>
		/// <value>The ItemDisabledBackgroundColor.</value>
		/// <p class="body">That property sets the disabled background color of the buttons of the button group.</p>
		public System.Windows.Media.Brush ItemDisabledBackgroundColor
		{
			get { return this._itemDisabledBackgroundColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._itemDisabledBackgroundColor;
				this._itemDisabledBackgroundColor = value;

                if (oldValue != this._itemDisabledBackgroundColor)
                {
                    this.OnPropertyChanged(ItemDisabledBackgroundColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //ItemDisabledBackgroundColor
		#region ItemTextColor

		/// <summary>
		/// Identifies the <see cref="ItemTextColor"/> property.
		/// </summary>
		internal const string ItemTextColorPropertyName = "ItemTextColor";
		private System.Windows.Media.Brush _itemTextColor;

		/// <summary>
		/// Gets or sets the value for the ItemTextColor property.
		/// </summary>
		/// <value>The ItemTextColor.</value>
		/// <p class="body">That property sets the text color of the buttons of the button group.</p>
		public System.Windows.Media.Brush ItemTextColor
		{
			get { return this._itemTextColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._itemTextColor;
				this._itemTextColor = value;

                if (oldValue != this._itemTextColor)
                {
                    this.OnPropertyChanged(ItemTextColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //ItemTextColor
		#region ItemDisabledTextColor

		/// <summary>
		/// Identifies the <see cref="ItemDisabledTextColor"/> property.
		/// </summary>
		internal const string ItemDisabledTextColorPropertyName = "ItemDisabledTextColor";
		private System.Windows.Media.Brush _itemDisabledTextColor;

		/// <summary>
		/// Gets or sets the value for the ItemDisabledTextColor property.
		/// </summary>
		/// <value>The ItemDisabledTextColor.</value>
		/// <p class="body">That property sets the disabled text color of the buttons of the button group.</p>
		public System.Windows.Media.Brush ItemDisabledTextColor
		{
			get { return this._itemDisabledTextColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._itemDisabledTextColor;
				this._itemDisabledTextColor = value;

                if (oldValue != this._itemDisabledTextColor)
                {
                    this.OnPropertyChanged(ItemDisabledTextColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //ItemDisabledTextColor
		#region ItemHoverBackgroundColor

		/// <summary>
		/// Identifies the <see cref="ItemHoverBackgroundColor"/> property.
		/// </summary>
		internal const string ItemHoverBackgroundColorPropertyName = "ItemHoverBackgroundColor";
		private System.Windows.Media.Brush _itemHoverBackgroundColor;

		/// <summary>
		/// Gets or sets the value for the ItemHoverBackgroundColor property.
		/// </summary>
		/// <value>The ItemHoverBackgroundColor.</value>
		/// <p class="body">That property sets the hover background color of the buttons of the button group.</p>
		public System.Windows.Media.Brush ItemHoverBackgroundColor
		{
			get { return this._itemHoverBackgroundColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._itemHoverBackgroundColor;
				this._itemHoverBackgroundColor = value;

                if (oldValue != this._itemHoverBackgroundColor)
                {
                    this.OnPropertyChanged(ItemHoverBackgroundColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //ItemHoverBackgroundColor
		#region ItemBorderColor

		/// <summary>
		/// Identifies the <see cref="ItemBorderColor"/> property.
		/// </summary>
		internal const string ItemBorderColorPropertyName = "ItemBorderColor";
		private System.Windows.Media.Brush _itemBorderColor;

		/// <summary>
		/// Gets or sets the value for the ItemBorderColor property.
		/// </summary>
		/// <value>The ItemBorderColor.</value>
		/// <p class="body">That property sets the border color of the buttons of the button group.</p>
		public System.Windows.Media.Brush ItemBorderColor
		{
			get { return this._itemBorderColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._itemBorderColor;
				this._itemBorderColor = value;

                if (oldValue != this._itemBorderColor)
                {
                    this.OnPropertyChanged(ItemBorderColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //ItemBorderColor
		#region ItemDisabledBorderColor

		/// <summary>
		/// Identifies the <see cref="ItemDisabledBorderColor"/> property.
		/// </summary>
		internal const string ItemDisabledBorderColorPropertyName = "ItemDisabledBorderColor";
		private System.Windows.Media.Brush _itemDisabledBorderColor;

		/// <summary>
		/// Gets or sets the value for the ItemDisabledBorderColor property.
		/// </summary>
		/// <value>The ItemDisabledBorderColor.</value>
		/// <p class="body">That property sets the disabled border color of the buttons of the button group.</p>
		public System.Windows.Media.Brush ItemDisabledBorderColor
		{
			get { return this._itemDisabledBorderColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._itemDisabledBorderColor;
				this._itemDisabledBorderColor = value;

                if (oldValue != this._itemDisabledBorderColor)
                {
                    this.OnPropertyChanged(ItemDisabledBorderColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //ItemDisabledBorderColor
		#region ItemBorderWidth

		/// <summary>
		/// Identifies the <see cref="ItemBorderWidth"/> property.
		/// </summary>
		internal const string ItemBorderWidthPropertyName = "ItemBorderWidth";
		/// <summary>
		/// NaN means "use the style's theme default".
		/// </summary>
		private double _itemBorderWidth = double.NaN;

		/// <summary>
		/// Gets or sets the value for the ItemBorderWidth property.
		/// </summary>
		/// <value>The ItemBorderWidth.</value>
		/// <p class="body">That property sets the border width of the buttons of the button group.</p>
		public double ItemBorderWidth
		{
			get { return this._itemBorderWidth; }
			set
			{
				double oldValue = this._itemBorderWidth;
				this._itemBorderWidth = value;

                // A change to this property re-resolves the Actual* values through the switch in
                // PropertyUpdatedOverride.
                if (oldValue != this._itemBorderWidth)
                {
                    this.OnPropertyChanged(ItemBorderWidthPropertyName, oldValue, value);
                }
			}
		}

		#endregion //ItemBorderWidth
		#region ItemHoverTextColor

		/// <summary>
		/// Identifies the <see cref="ItemHoverTextColor"/> property.
		/// </summary>
		internal const string ItemHoverTextColorPropertyName = "ItemHoverTextColor";
		private System.Windows.Media.Brush _itemHoverTextColor;

		/// <summary>
		/// Gets or sets the value for the ItemHoverTextColor property.
		/// </summary>
		/// <value>The ItemHoverTextColor.</value>
		/// <p class="body">That property sets the hover text color of the buttons of the button group.</p>
		public System.Windows.Media.Brush ItemHoverTextColor
		{
			get { return this._itemHoverTextColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._itemHoverTextColor;
				this._itemHoverTextColor = value;

                if (oldValue != this._itemHoverTextColor)
                {
                    this.OnPropertyChanged(ItemHoverTextColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //ItemHoverTextColor

		#region SelectedItemBackgroundColor

		/// <summary>
		/// Identifies the <see cref="SelectedItemBackgroundColor"/> property.
		/// </summary>
		internal const string SelectedItemBackgroundColorPropertyName = "SelectedItemBackgroundColor";
		private System.Windows.Media.Brush _selectedSelectedItemBackgroundColor;

		/// <summary>
		/// Gets or sets the value for the SelectedItemBackgroundColor property.
		/// </summary>
		/// <value>The SelectedItemBackgroundColor.</value>
		/// <p class="body">That property sets the selected background color of the buttons of the button group.</p>
		public System.Windows.Media.Brush SelectedItemBackgroundColor
		{
			get { return this._selectedSelectedItemBackgroundColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._selectedSelectedItemBackgroundColor;
				this._selectedSelectedItemBackgroundColor = value;

                if (oldValue != this._selectedSelectedItemBackgroundColor)
                {
                    this.OnPropertyChanged(SelectedItemBackgroundColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //SelectedItemBackgroundColor
		#region SelectedItemTextColor

		/// <summary>
		/// Identifies the <see cref="SelectedItemTextColor"/> property.
		/// </summary>
		internal const string SelectedItemTextColorPropertyName = "SelectedItemTextColor";
		private System.Windows.Media.Brush _selectedSelectedItemTextColor;

		/// <summary>
		/// Gets or sets the value for the SelectedItemTextColor property.
		/// </summary>
		/// <value>The SelectedItemTextColor.</value>
		/// <p class="body">That property sets the selected text color of the buttons of the button group.</p>
		public System.Windows.Media.Brush SelectedItemTextColor
		{
			get { return this._selectedSelectedItemTextColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._selectedSelectedItemTextColor;
				this._selectedSelectedItemTextColor = value;

                if (oldValue != this._selectedSelectedItemTextColor)
                {
                    this.OnPropertyChanged(SelectedItemTextColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //SelectedItemTextColor

		#region SelectedItemHoverBackgroundColor

		/// <summary>
		/// Identifies the <see cref="SelectedItemHoverBackgroundColor"/> property.
		/// </summary>
		internal const string SelectedItemHoverBackgroundColorPropertyName = "SelectedItemHoverBackgroundColor";
		private System.Windows.Media.Brush _selectedSelectedItemHoverBackgroundColor;

		/// <summary>
		/// Gets or sets the value for the SelectedItemHoverBackgroundColor property.
		/// </summary>
		/// <value>The SelectedItemHoverBackgroundColor.</value>
		/// <p class="body">That property sets the hover background color for the selected items of the button group.</p>
		public System.Windows.Media.Brush SelectedItemHoverBackgroundColor
		{
			get { return this._selectedSelectedItemHoverBackgroundColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._selectedSelectedItemHoverBackgroundColor;
				this._selectedSelectedItemHoverBackgroundColor = value;

                if (oldValue != this._selectedSelectedItemHoverBackgroundColor)
                {
                    this.OnPropertyChanged(SelectedItemHoverBackgroundColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //SelectedItemHoverBackgroundColor
		#region SelectedItemHoverTextColor

		/// <summary>
		/// Identifies the <see cref="SelectedItemHoverTextColor"/> property.
		/// </summary>
		internal const string SelectedItemHoverTextColorPropertyName = "SelectedItemHoverTextColor";
		private System.Windows.Media.Brush _selectedSelectedItemHoverTextColor;

		/// <summary>
		/// Gets or sets the value for the SelectedItemHoverTextColor property.
		/// </summary>
		/// <value>The SelectedItemHoverTextColor.</value>
		/// <p class="body">That property sets the hover text color for the selected items in the button group.</p>
		public System.Windows.Media.Brush SelectedItemHoverTextColor
		{
			get { return this._selectedSelectedItemHoverTextColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._selectedSelectedItemHoverTextColor;
				this._selectedSelectedItemHoverTextColor = value;

                if (oldValue != this._selectedSelectedItemHoverTextColor)
                {
                    this.OnPropertyChanged(SelectedItemHoverTextColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //SelectedItemHoverTextColor

		#region OutlinedItemCornerRadius

		/// <summary>
		/// Identifies the <see cref="OutlinedItemCornerRadius"/> property.
		/// </summary>
		internal const string OutlinedItemCornerRadiusPropertyName = "OutlinedItemCornerRadius";
		private double _outlinedItemCornerRadius = double.NaN;

		/// <summary>
		/// Gets or sets the value for the OutlinedItemCornerRadius property.
		/// </summary>
		/// <value>The OutlinedItemCornerRadius.</value>
		/// <p class="body">That property sets the outlined corner radius of the button group.</p>
		public double OutlinedItemCornerRadius
		{
			get { return this._outlinedItemCornerRadius; }
			set
			{
				double oldValue = this._outlinedItemCornerRadius;
				this._outlinedItemCornerRadius = value;

                if (oldValue != this._outlinedItemCornerRadius)
                {
                    this.OnPropertyChanged(OutlinedItemCornerRadiusPropertyName, oldValue, value);
                }
			}
		}

		#endregion //OutlinedItemCornerRadius

		#region OutlinedItemBackgroundColor

		/// <summary>
		/// Identifies the <see cref="OutlinedItemBackgroundColor"/> property.
		/// </summary>
		internal const string OutlinedItemBackgroundColorPropertyName = "OutlinedItemBackgroundColor";
		private System.Windows.Media.Brush _outlinedItemBackgroundColor;

		/// <summary>
		/// Gets or sets the value for the OutlinedItemBackgroundColor property.
		/// </summary>
		/// <value>The OutlinedItemBackgroundColor.</value>
		/// <p class="body">That property sets the outlined background color of the buttons of the button group.</p>
		public System.Windows.Media.Brush OutlinedItemBackgroundColor
		{
			get { return this._outlinedItemBackgroundColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedItemBackgroundColor;
				this._outlinedItemBackgroundColor = value;

                if (oldValue != this._outlinedItemBackgroundColor)
                {
                    this.OnPropertyChanged(OutlinedItemBackgroundColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //OutlinedItemBackgroundColor

		#region OutlinedItemDisabledBackgroundColor

		/// <summary>
		/// Identifies the <see cref="OutlinedItemDisabledBackgroundColor"/> property.
		/// </summary>
		internal const string OutlinedItemDisabledBackgroundColorPropertyName = "OutlinedItemDisabledBackgroundColor";
		private System.Windows.Media.Brush _outlinedItemDisabledBackgroundColor;

		/// <summary>
		/// Gets or sets the value for the OutlinedItemDisabledBackgroundColor property.
		/// </summary>
		/// <value>The OutlinedItemDisabledBackgroundColor.</value>
		/// <p class="body">That property sets the outlined disabled background color of the buttons of the button group.</p>
		public System.Windows.Media.Brush OutlinedItemDisabledBackgroundColor
		{
			get { return this._outlinedItemDisabledBackgroundColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedItemDisabledBackgroundColor;
				this._outlinedItemDisabledBackgroundColor = value;

                if (oldValue != this._outlinedItemDisabledBackgroundColor)
                {
                    this.OnPropertyChanged(OutlinedItemDisabledBackgroundColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //OutlinedItemDisabledBackgroundColor

		#region OutlinedItemTextColor

		/// <summary>
		/// Identifies the <see cref="OutlinedItemTextColor"/> property.
		/// </summary>
		internal const string OutlinedItemTextColorPropertyName = "OutlinedItemTextColor";
		private System.Windows.Media.Brush _outlinedItemTextColor;

		/// <summary>
		/// Gets or sets the value for the OutlinedItemTextColor property.
		/// </summary>
		/// <value>The OutlinedItemTextColor.</value>
		/// <p class="body">That property sets the outlined text color of the buttons of the button group.</p>
		public System.Windows.Media.Brush OutlinedItemTextColor
		{
			get { return this._outlinedItemTextColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedItemTextColor;
				this._outlinedItemTextColor = value;

                if (oldValue != this._outlinedItemTextColor)
                {
                    this.OnPropertyChanged(OutlinedItemTextColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //OutlinedItemTextColor

		#region OutlinedItemDisabledTextColor

		/// <summary>
		/// Identifies the <see cref="OutlinedItemDisabledTextColor"/> property.
		/// </summary>
		internal const string OutlinedItemDisabledTextColorPropertyName = "OutlinedItemDisabledTextColor";
		private System.Windows.Media.Brush _outlinedItemDisabledTextColor;

		/// <summary>
		/// Gets or sets the value for the OutlinedItemDisabledTextColor property.
		/// </summary>
		/// <value>The OutlinedItemDisabledTextColor.</value>
		/// <p class="body">That property sets the outlined disabled text color of the buttons of the button group.</p>
		public System.Windows.Media.Brush OutlinedItemDisabledTextColor
		{
			get { return this._outlinedItemDisabledTextColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedItemDisabledTextColor;
				this._outlinedItemDisabledTextColor = value;

                if (oldValue != this._outlinedItemDisabledTextColor)
                {
                    this.OnPropertyChanged(OutlinedItemDisabledTextColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //OutlinedItemDisabledTextColor
		#region OutlinedItemHoverBackgroundColor

		/// <summary>
		/// Identifies the <see cref="OutlinedItemHoverBackgroundColor"/> property.
		/// </summary>
		internal const string OutlinedItemHoverBackgroundColorPropertyName = "OutlinedItemHoverBackgroundColor";
		private System.Windows.Media.Brush _outlinedItemHoverBackgroundColor;

		/// <summary>
		/// Gets or sets the value for the OutlinedItemHoverBackgroundColor property.
		/// </summary>
		/// <value>The OutlinedItemHoverBackgroundColor.</value>
		/// <p class="body">That property sets the outlined hover background color fo the buttons of the button group.</p>
		public System.Windows.Media.Brush OutlinedItemHoverBackgroundColor
		{
			get { return this._outlinedItemHoverBackgroundColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedItemHoverBackgroundColor;
				this._outlinedItemHoverBackgroundColor = value;

                if (oldValue != this._outlinedItemHoverBackgroundColor)
                {
                    this.OnPropertyChanged(OutlinedItemHoverBackgroundColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //OutlinedItemHoverBackgroundColor

		#region OutlinedItemBorderColor

		/// <summary>
		/// Identifies the <see cref="OutlinedItemBorderColor"/> property.
		/// </summary>
		internal const string OutlinedItemBorderColorPropertyName = "OutlinedItemBorderColor";
		private System.Windows.Media.Brush _outlinedItemBorderColor;

		/// <summary>
		/// Gets or sets the value for the OutlinedItemBorderColor property.
		/// </summary>
		/// <value>The OutlinedItemBorderColor.</value>
		/// <p class="body">That property sets the outlined border color of the buttons of the button group.</p>
		public System.Windows.Media.Brush OutlinedItemBorderColor
		{
			get { return this._outlinedItemBorderColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedItemBorderColor;
				this._outlinedItemBorderColor = value;

                if (oldValue != this._outlinedItemBorderColor)
                {
                    this.OnPropertyChanged(OutlinedItemBorderColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //OutlinedItemBorderColor

		#region OutlinedItemDisabledBorderColor

		/// <summary>
		/// Identifies the <see cref="OutlinedItemDisabledBorderColor"/> property.
		/// </summary>
		internal const string OutlinedItemDisabledBorderColorPropertyName = "OutlinedItemDisabledBorderColor";
		private System.Windows.Media.Brush _outlinedItemDisabledBorderColor;

		/// <summary>
		/// Gets or sets the value for the OutlinedItemDisabledBorderColor property.
		/// </summary>
		/// <value>The OutlinedItemDisabledBorderColor.</value>
		/// <p class="body">That property sets the outlined disabled border color of the buttons of the button group.</p>
		public System.Windows.Media.Brush OutlinedItemDisabledBorderColor
		{
			get { return this._outlinedItemDisabledBorderColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedItemDisabledBorderColor;
				this._outlinedItemDisabledBorderColor = value;

                if (oldValue != this._outlinedItemDisabledBorderColor)
                {
                    this.OnPropertyChanged(OutlinedItemDisabledBorderColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //OutlinedItemDisabledBorderColor

		#region OutlinedItemBorderWidth

		/// <summary>
		/// Identifies the <see cref="OutlinedItemBorderWidth"/> property.
		/// </summary>
		internal const string OutlinedItemBorderWidthPropertyName = "OutlinedItemBorderWidth";
		private double _outlinedItemBorderWidth = double.NaN;

		/// <summary>
		/// Gets or sets the value for the OutlinedItemBorderWidth property.
		/// </summary>
		/// <value>The OutlinedItemBorderWidth.</value>
		/// <p class="body">That property sets the outlined border width of the buttons of the button group.</p>
		public double OutlinedItemBorderWidth
		{
			get { return this._outlinedItemBorderWidth; }
			set
			{
				double oldValue = this._outlinedItemBorderWidth;
				this._outlinedItemBorderWidth = value;

                if (oldValue != this._outlinedItemBorderWidth)
                {
                    this.OnPropertyChanged(OutlinedItemBorderWidthPropertyName, oldValue, value);
                }
			}
		}

		#endregion //OutlinedItemBorderWidth

		#region OutlinedItemHoverTextColor

		/// <summary>
		/// Identifies the <see cref="OutlinedItemHoverTextColor"/> property.
		/// </summary>
		internal const string OutlinedItemHoverTextColorPropertyName = "OutlinedItemHoverTextColor";
		private System.Windows.Media.Brush _outlinedItemHoverTextColor;

		/// <summary>
		/// Gets or sets the value for the OutlinedItemHoverTextColor property.
		/// </summary>
		/// <value>The OutlinedItemHoverTextColor.</value>
		/// <p class="body">That property sets the outlined hover text color of the buttons of the button group.</p>
		public System.Windows.Media.Brush OutlinedItemHoverTextColor
		{
			get { return this._outlinedItemHoverTextColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedItemHoverTextColor;
				this._outlinedItemHoverTextColor = value;

                if (oldValue != this._outlinedItemHoverTextColor)
                {
                    this.OnPropertyChanged(OutlinedItemHoverTextColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //OutlinedItemHoverTextColor

		#region OutlinedSelectedItemBackgroundColor

		/// <summary>
		/// Identifies the <see cref="OutlinedSelectedItemBackgroundColor"/> property.
		/// </summary>
		internal const string OutlinedSelectedItemBackgroundColorPropertyName = "OutlinedSelectedItemBackgroundColor";
		private System.Windows.Media.Brush _selectedOutlinedSelectedItemBackgroundColor;

		/// <summary>
		/// Gets or sets the value for the OutlinedSelectedItemBackgroundColor property.
		/// </summary>
		/// <value>The OutlinedSelectedItemBackgroundColor.</value>
		/// <p class="body">That property sets the outlined selected background color ot the buttons of the button group.</p>
		public System.Windows.Media.Brush OutlinedSelectedItemBackgroundColor
		{
			get { return this._selectedOutlinedSelectedItemBackgroundColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._selectedOutlinedSelectedItemBackgroundColor;
				this._selectedOutlinedSelectedItemBackgroundColor = value;

                if (oldValue != this._selectedOutlinedSelectedItemBackgroundColor)
                {
                    this.OnPropertyChanged(OutlinedSelectedItemBackgroundColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //OutlinedSelectedItemBackgroundColor

		#region OutlinedSelectedItemTextColor

		/// <summary>
		/// Identifies the <see cref="OutlinedSelectedItemTextColor"/> property.
		/// </summary>
		internal const string OutlinedSelectedItemTextColorPropertyName = "OutlinedSelectedItemTextColor";
		private System.Windows.Media.Brush _selectedOutlinedSelectedItemTextColor;

		/// <summary>
		/// Gets or sets the value for the OutlinedSelectedItemTextColor property.
		/// </summary>
		/// <value>The OutlinedSelectedItemTextColor.</value>
		/// <p class="body">That property sets the outlined selected text color of the buttons of the button group.</p>
		public System.Windows.Media.Brush OutlinedSelectedItemTextColor
		{
			get { return this._selectedOutlinedSelectedItemTextColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._selectedOutlinedSelectedItemTextColor;
				this._selectedOutlinedSelectedItemTextColor = value;

                if (oldValue != this._selectedOutlinedSelectedItemTextColor)
                {
                    this.OnPropertyChanged(OutlinedSelectedItemTextColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //OutlinedSelectedItemTextColor

		#region OutlinedSelectedItemHoverBackgroundColor

		/// <summary>
		/// Identifies the <see cref="OutlinedSelectedItemHoverBackgroundColor"/> property.
		/// </summary>
		internal const string OutlinedSelectedItemHoverBackgroundColorPropertyName = "OutlinedSelectedItemHoverBackgroundColor";
		private System.Windows.Media.Brush _selectedOutlinedSelectedItemHoverBackgroundColor;

		/// <summary>
		/// Gets or sets the value for the OutlinedSelectedItemHoverBackgroundColor property.
		/// </summary>
		/// <value>The OutlinedSelectedItemHoverBackgroundColor.</value>
		/// <p class="body">That property sets the selected outlined hover background color of the buttons of the button group.</p>
		public System.Windows.Media.Brush OutlinedSelectedItemHoverBackgroundColor
		{
			get { return this._selectedOutlinedSelectedItemHoverBackgroundColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._selectedOutlinedSelectedItemHoverBackgroundColor;
				this._selectedOutlinedSelectedItemHoverBackgroundColor = value;

                if (oldValue != this._selectedOutlinedSelectedItemHoverBackgroundColor)
                {
                    this.OnPropertyChanged(OutlinedSelectedItemHoverBackgroundColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //OutlinedSelectedItemHoverBackgroundColor

		#region OutlinedSelectedItemHoverTextColor

		/// <summary>
		/// Identifies the <see cref="OutlinedSelectedItemHoverTextColor"/> property.
		/// </summary>
		internal const string OutlinedSelectedItemHoverTextColorPropertyName = "OutlinedSelectedItemHoverTextColor";
		private System.Windows.Media.Brush _selectedOutlinedSelectedItemHoverTextColor;

		/// <summary>
		/// Gets or sets the value for the OutlinedSelectedItemHoverTextColor property.
		/// </summary>
		/// <value>The OutlinedSelectedItemHoverTextColor.</value>
		/// <p class="body">That property sets the selected hover text color of the buttons of the button group.</p>
		public System.Windows.Media.Brush OutlinedSelectedItemHoverTextColor
		{
			get { return this._selectedOutlinedSelectedItemHoverTextColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._selectedOutlinedSelectedItemHoverTextColor;
				this._selectedOutlinedSelectedItemHoverTextColor = value;

                if (oldValue != this._selectedOutlinedSelectedItemHoverTextColor)
                {
                    this.OnPropertyChanged(OutlinedSelectedItemHoverTextColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //OutlinedSelectedItemHoverTextColor

		#region FlatItemCornerRadius

		/// <summary>
		/// Identifies the <see cref="FlatItemCornerRadius"/> property.
		/// </summary>
		internal const string FlatItemCornerRadiusPropertyName = "FlatItemCornerRadius";
		private double _flatItemCornerRadius = double.NaN;

		/// <summary>
		/// Gets or sets the value for the FlatItemCornerRadius property.
		/// </summary>
		/// <value>The FlatItemCornerRadius.</value>
		/// <p class="body">That property sets the flat corner radius of the buttons of the button group.</p>
		public double FlatItemCornerRadius
		{
			get { return this._flatItemCornerRadius; }
			set
			{
				double oldValue = this._flatItemCornerRadius;
				this._flatItemCornerRadius = value;

                if (oldValue != this._flatItemCornerRadius)
                {
                    this.OnPropertyChanged(FlatItemCornerRadiusPropertyName, oldValue, value);
                }
			}
		}

		#endregion //FlatItemCornerRadius

		#region FlatItemBackgroundColor

		/// <summary>
		/// Identifies the <see cref="FlatItemBackgroundColor"/> property.
		/// </summary>
		internal const string FlatItemBackgroundColorPropertyName = "FlatItemBackgroundColor";
		private System.Windows.Media.Brush _flatItemBackgroundColor;

		/// <summary>
		/// Gets or sets the value for the FlatItemBackgroundColor property.
		/// </summary>
		/// <value>The FlatItemBackgroundColor.</value>
		/// <p class="body">That property sets the flat background color of the buttons of the button group.</p>
		public System.Windows.Media.Brush FlatItemBackgroundColor
		{
			get { return this._flatItemBackgroundColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._flatItemBackgroundColor;
				this._flatItemBackgroundColor = value;

                if (oldValue != this._flatItemBackgroundColor)
                {
                    this.OnPropertyChanged(FlatItemBackgroundColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //FlatItemBackgroundColor

		#region FlatItemDisabledBackgroundColor

		/// <summary>
		/// Identifies the <see cref="FlatItemDisabledBackgroundColor"/> property.
		/// </summary>
		internal const string FlatItemDisabledBackgroundColorPropertyName = "FlatItemDisabledBackgroundColor";
		private System.Windows.Media.Brush _flatItemDisabledBackgroundColor;

		/// <summary>
		/// Gets or sets the value for the FlatItemDisabledBackgroundColor property.
		/// </summary>
		/// <value>The FlatItemDisabledBackgroundColor.</value>
		/// <p class="body">That property sets the flat disabled background color of the buttons of the button group.</p>
		public System.Windows.Media.Brush FlatItemDisabledBackgroundColor
		{
			get { return this._flatItemDisabledBackgroundColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._flatItemDisabledBackgroundColor;
				this._flatItemDisabledBackgroundColor = value;

                if (oldValue != this._flatItemDisabledBackgroundColor)
                {
                    this.OnPropertyChanged(FlatItemDisabledBackgroundColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //FlatItemDisabledBackgroundColor
		#region FlatItemTextColor

		/// <summary>
		/// Identifies the <see cref="FlatItemTextColor"/> property.
		/// </summary>
		internal const string FlatItemTextColorPropertyName = "FlatItemTextColor";
		private System.Windows.Media.Brush _flatItemTextColor;

		/// <summary>
		/// Gets or sets the value for the FlatItemTextColor property.
		/// </summary>
		/// <value>The FlatItemTextColor.</value>
		/// <p class="body">That property sets the flat text color of the buttons of the button group.</p>
		public System.Windows.Media.Brush FlatItemTextColor
		{
			get { return this._flatItemTextColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._flatItemTextColor;
				this._flatItemTextColor = value;

                if (oldValue != this._flatItemTextColor)
                {
                    this.OnPropertyChanged(FlatItemTextColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //FlatItemTextColor

		#region FlatItemDisabledTextColor

		/// <summary>
		/// Identifies the <see cref="FlatItemDisabledTextColor"/> property.
		/// </summary>
		internal const string FlatItemDisabledTextColorPropertyName = "FlatItemDisabledTextColor";
		private System.Windows.Media.Brush _flatItemDisabledTextColor;

		/// <summary>
		/// Gets or sets the value for the FlatItemDisabledTextColor property.
		/// </summary>
		/// <value>The FlatItemDisabledTextColor.</value>
		/// <p class="body">That property sets the flat disabled text color of the buttons of the button group.</p>
		public System.Windows.Media.Brush FlatItemDisabledTextColor
		{
			get { return this._flatItemDisabledTextColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._flatItemDisabledTextColor;
				this._flatItemDisabledTextColor = value;

                if (oldValue != this._flatItemDisabledTextColor)
                {
                    this.OnPropertyChanged(FlatItemDisabledTextColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //FlatItemDisabledTextColor
		#region FlatItemHoverBackgroundColor

		/// <summary>
		/// Identifies the <see cref="FlatItemHoverBackgroundColor"/> property.
		/// </summary>
		internal const string FlatItemHoverBackgroundColorPropertyName = "FlatItemHoverBackgroundColor";
		private System.Windows.Media.Brush _flatItemHoverBackgroundColor;

		/// <summary>
		/// Gets or sets the value for the FlatItemHoverBackgroundColor property.
		/// </summary>
		/// <value>The FlatItemHoverBackgroundColor.</value>
		/// <p class="body">That property sets the flat hover background color of the buttons of the button group.</p>
		public System.Windows.Media.Brush FlatItemHoverBackgroundColor
		{
			get { return this._flatItemHoverBackgroundColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._flatItemHoverBackgroundColor;
				this._flatItemHoverBackgroundColor = value;

                if (oldValue != this._flatItemHoverBackgroundColor)
                {
                    this.OnPropertyChanged(FlatItemHoverBackgroundColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //FlatItemHoverBackgroundColor

		#region FlatItemBorderColor

		/// <summary>
		/// Identifies the <see cref="FlatItemBorderColor"/> property.
		/// </summary>
		internal const string FlatItemBorderColorPropertyName = "FlatItemBorderColor";
		private System.Windows.Media.Brush _flatItemBorderColor;

		/// <summary>
		/// Gets or sets the value for the FlatItemBorderColor property.
		/// </summary>
		/// <value>The FlatItemBorderColor.</value>
		/// <p class="body">That property sets the flat border color of the buttons of the button group.</p>
		public System.Windows.Media.Brush FlatItemBorderColor
		{
			get { return this._flatItemBorderColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._flatItemBorderColor;
				this._flatItemBorderColor = value;

                if (oldValue != this._flatItemBorderColor)
                {
                    this.OnPropertyChanged(FlatItemBorderColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //FlatItemBorderColor

		#region FlatItemDisabledBorderColor

		/// <summary>
		/// Identifies the <see cref="FlatItemDisabledBorderColor"/> property.
		/// </summary>
		internal const string FlatItemDisabledBorderColorPropertyName = "FlatItemDisabledBorderColor";
		private System.Windows.Media.Brush _flatItemDisabledBorderColor;

		/// <summary>
		/// Gets or sets the value for the FlatItemDisabledBorderColor property.
		/// </summary>
		/// <value>The FlatItemDisabledBorderColor.</value>
		/// <p class="body">That property sets the flat disabled border color of the buttons of the button group.</p>
		public System.Windows.Media.Brush FlatItemDisabledBorderColor
		{
			get { return this._flatItemDisabledBorderColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._flatItemDisabledBorderColor;
				this._flatItemDisabledBorderColor = value;

                if (oldValue != this._flatItemDisabledBorderColor)
                {
                    this.OnPropertyChanged(FlatItemDisabledBorderColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //FlatItemDisabledBorderColor

		#region FlatItemBorderWidth

		/// <summary>
		/// Identifies the <see cref="FlatItemBorderWidth"/> property.
		/// </summary>
		internal const string FlatItemBorderWidthPropertyName = "FlatItemBorderWidth";
		private double _flatItemBorderWidth = double.NaN;

		/// <summary>
		/// Gets or sets the value for the FlatItemBorderWidth property.
		/// </summary>
		/// <value>The FlatItemBorderWidth.</value>
		/// <p class="body">That property sets the flat border width of the buttons of the button group.</p>
		public double FlatItemBorderWidth
		{
			get { return this._flatItemBorderWidth; }
			set
			{
				double oldValue = this._flatItemBorderWidth;
				this._flatItemBorderWidth = value;

                if (oldValue != this._flatItemBorderWidth)
                {
                    this.OnPropertyChanged(FlatItemBorderWidthPropertyName, oldValue, value);
                }
			}
		}

		#endregion //FlatItemBorderWidth

		#region FlatItemHoverTextColor

		/// <summary>
		/// Identifies the <see cref="FlatItemHoverTextColor"/> property.
		/// </summary>
		internal const string FlatItemHoverTextColorPropertyName = "FlatItemHoverTextColor";
		private System.Windows.Media.Brush _flatItemHoverTextColor;

		/// <summary>
		/// Gets or sets the value for the FlatItemHoverTextColor property.
		/// </summary>
		/// <value>The FlatItemHoverTextColor.</value>
		/// <p class="body">That property sets the flat hover text color of the buttons of the button group.</p>
		public System.Windows.Media.Brush FlatItemHoverTextColor
		{
			get { return this._flatItemHoverTextColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._flatItemHoverTextColor;
				this._flatItemHoverTextColor = value;

                if (oldValue != this._flatItemHoverTextColor)
                {
                    this.OnPropertyChanged(FlatItemHoverTextColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //FlatItemHoverTextColor

		#region FlatSelectedItemBackgroundColor

		/// <summary>
		/// Identifies the <see cref="FlatSelectedItemBackgroundColor"/> property.
		/// </summary>
		internal const string FlatSelectedItemBackgroundColorPropertyName = "FlatSelectedItemBackgroundColor";
		private System.Windows.Media.Brush _selectedFlatSelectedItemBackgroundColor;

		/// <summary>
		/// Gets or sets the value for the FlatSelectedItemBackgroundColor property.
		/// </summary>
		/// <value>The FlatSelectedItemBackgroundColor.</value>
		/// <p class="body">That property sets the flat selected background color of the buttons of the button group.</p>
		public System.Windows.Media.Brush FlatSelectedItemBackgroundColor
		{
			get { return this._selectedFlatSelectedItemBackgroundColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._selectedFlatSelectedItemBackgroundColor;
				this._selectedFlatSelectedItemBackgroundColor = value;

                if (oldValue != this._selectedFlatSelectedItemBackgroundColor)
                {
                    this.OnPropertyChanged(FlatSelectedItemBackgroundColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //FlatSelectedItemBackgroundColor

		#region FlatSelectedItemTextColor

		/// <summary>
		/// Identifies the <see cref="FlatSelectedItemTextColor"/> property.
		/// </summary>
		internal const string FlatSelectedItemTextColorPropertyName = "FlatSelectedItemTextColor";
		private System.Windows.Media.Brush _selectedFlatSelectedItemTextColor;

		/// <summary>
		/// Gets or sets the value for the FlatSelectedItemTextColor property.
		/// </summary>
		/// <value>The FlatSelectedItemTextColor.</value>
		/// <p class="body">That property sets the flat selected text color of the buttons of the button group.</p>
		public System.Windows.Media.Brush FlatSelectedItemTextColor
		{
			get { return this._selectedFlatSelectedItemTextColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._selectedFlatSelectedItemTextColor;
				this._selectedFlatSelectedItemTextColor = value;

                if (oldValue != this._selectedFlatSelectedItemTextColor)
                {
                    this.OnPropertyChanged(FlatSelectedItemTextColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //FlatSelectedItemTextColor

		#region FlatSelectedItemHoverBackgroundColor

		/// <summary>
		/// Identifies the <see cref="FlatSelectedItemHoverBackgroundColor"/> property.
		/// </summary>
		internal const string FlatSelectedItemHoverBackgroundColorPropertyName = "FlatSelectedItemHoverBackgroundColor";
		private System.Windows.Media.Brush _selectedFlatSelectedItemHoverBackgroundColor;

		/// <summary>
		/// Gets or sets the value for the FlatSelectedItemHoverBackgroundColor property.
		/// </summary>
		/// <value>The FlatSelectedItemHoverBackgroundColor.</value>
		/// <p class="body">That property sets the flat selected hover background color of the buttons of the button group.</p>
		public System.Windows.Media.Brush FlatSelectedItemHoverBackgroundColor
		{
			get { return this._selectedFlatSelectedItemHoverBackgroundColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._selectedFlatSelectedItemHoverBackgroundColor;
				this._selectedFlatSelectedItemHoverBackgroundColor = value;

                if (oldValue != this._selectedFlatSelectedItemHoverBackgroundColor)
                {
                    this.OnPropertyChanged(FlatSelectedItemHoverBackgroundColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //FlatSelectedItemHoverBackgroundColor

		#region FlatSelectedItemHoverTextColor

		/// <summary>
		/// Identifies the <see cref="FlatSelectedItemHoverTextColor"/> property.
		/// </summary>
		internal const string FlatSelectedItemHoverTextColorPropertyName = "FlatSelectedItemHoverTextColor";
		private System.Windows.Media.Brush _selectedFlatSelectedItemHoverTextColor;

		/// <summary>
		/// Gets or sets the value for the FlatSelectedItemHoverTextColor property.
		/// </summary>
		/// <value>The FlatSelectedItemHoverTextColor.</value>
		/// <p class="body">That property sets the flat hover text color of the buttons of the button group.</p>
		public System.Windows.Media.Brush FlatSelectedItemHoverTextColor
		{
			get { return this._selectedFlatSelectedItemHoverTextColor; }
			set
			{
				System.Windows.Media.Brush oldValue = this._selectedFlatSelectedItemHoverTextColor;
				this._selectedFlatSelectedItemHoverTextColor = value;

                if (oldValue != this._selectedFlatSelectedItemHoverTextColor)
                {
                    this.OnPropertyChanged(FlatSelectedItemHoverTextColorPropertyName, oldValue, value);
                }
			}
		}

		#endregion //FlatSelectedItemHoverTextColor

		#region Orientation

		/// <summary>
		/// Identifies the <see cref="Orientation"/> property.
		/// </summary>
		internal const string OrientationPropertyName = "Orientation";
		/// <summary>
		/// The default enum value is used until Orientation is set. Only Vertical changes the
		/// corner layout; any other value rounds the corners horizontally.
		/// </summary>
		private ButtonGroupOrientation _orientation;

		/// <summary>
		/// Gets or sets the value for the Orientation property.
		/// </summary>
		/// <value>The Orientation.</value>
		/// <p class="body">That property sets the orientation of the ButtonGroup control.</p>
        public ButtonGroupOrientation Orientation
		{
			get { return this._orientation; }
			set
			{
                ButtonGroupOrientation oldValue = this._orientation;
				this._orientation = value;

                if (oldValue != this._orientation)
                {
                    this.OnPropertyChanged(OrientationPropertyName, oldValue, value);
                }
			}
		}

		#endregion //Orientation
		#region IsDisabled

		/// <summary>
		/// Identifies the <see cref="IsDisabled"/> property.
		/// </summary>
		internal const string IsDisabledPropertyName = "IsDisabled";
		private bool _isDisabled = false;
		/// <summary>
		/// Records whether IsDisabled has ever been assigned, even with an unchanged value.
		/// UpdateButtonGroup uses it to decide whether to override each button's own disabled
		/// state.
		/// </summary>
		private bool _hasIsDisabledValue = false;

		/// <summary>
		/// Gets or sets the value for the IsDisabled property.
		/// </summary>
		/// <value>The IsDisabled.</value>
		/// <p class="body">That property sets the whole ButtonGroup control as disabled or enabled.</p>
		[TSClientName("disabled"), JSClientName("disabled")]
		public bool IsDisabled
		{
			get { return this._isDisabled; }
			set
			{
				bool oldValue = this._isDisabled;
                // The flag is set before the comparison, so assigning false to a group that is
                // still at its default of false does not notify, yet afterwards every later
                // restyle forces IsDisabled=false onto the buttons.
                this._isDisabled = value; this._hasIsDisabledValue = true;

                if (oldValue != this._isDisabled)
                {
                    this.OnPropertyChanged(IsDisabledPropertyName, oldValue, value);
                }
			}
		}

		#endregion //IsDisabled
		
		#region IsMultiSelect

		/// <summary>
		/// Identifies the <see cref="IsMultiSelect"/> property.
		/// </summary>
		internal const string IsMultiSelectPropertyName = "IsMultiSelect";
		private bool _isMultiSelect;

		/// <summary>
		/// Gets or sets the value for the IsMultiSelect property.
		/// </summary>
		/// <value>The IsMultiSelect.</value>
		/// <p class="body">That property indicates if you can select only one button at time or more than one button at the same time.</p>
        public bool IsMultiSelect
		{
			get { return this._isMultiSelect; }
			set
			{
				bool oldValue = this._isMultiSelect;
				// Switching this flag does not trim an existing multi-selection. Only the next
				// click that selects a button clears it in single-select mode.
				this._isMultiSelect = value;

                if (oldValue != this._isMultiSelect)
                {
                    this.OnPropertyChanged(IsMultiSelectPropertyName, oldValue, value);
                }
			}
		}

        #endregion //IsMultiSelect

        #endregion //Members
				
		#region INotifyPropertyChanged Members

		/// <summary>
		/// Occurs when a property value changes.
		/// </summary>
		/// <p class="body">That event is fired when some of the properties of this Control change. This can be used by applications to monitor such properties.</p>
		public event PropertyChangedEventHandler PropertyChanged;

		#endregion

		#region Methods

        #region Public Methods

        internal void OnViewReady()
		{
		}

		#endregion //Public Methods


		#region Internal Methods
		
		[DontObfuscate()]
		/// <summary>
		/// Raised when the control is removed from the UI.
		/// </summary>
		public void OnDetachedFromUI()
		{
			// Pure forwarding; any per-UI state is the view's responsibility.
			this.View.OnDetachedFromUI();
		}

		[DontObfuscate()]
		/// <summary>
		/// Raised when the control is added to the UI.
		/// </summary>
		public void OnAttachedToUI()
		{
			this.View.OnAttachedToUI();
		}

		/// <summary>
		/// Determines whether the View is ready.
		/// </summary>
		/// <returns>True if it is ready, otherwise false.</returns>
		protected virtual bool IsValid()
		{
			// Readiness is decided entirely by the view.
			return this.View.Ready();
		}

        [JAVASuppressWidgetMember()]
        public Infragistics.Controls.Inputs.ExportData.ButtonGroupVisualModelExport ExportVisualModel()
        {
            // The snapshot is rebuilt on every call. Nothing is cached between exports.
            return this.Export();
        }

        public string ExportSerializedVisualModel()
        {
            return this.Export().Serialize();
        }

        /// <summary>
        /// Captures the resolved (Actual*) look rather than the raw overrides, followed by one
        /// nested export per button in collection order.
        /// </summary>
        internal Infragistics.Controls.Inputs.ExportData.ButtonGroupVisualModelExport Export()
        {
            var export = new Infragistics.Controls.Inputs.ExportData.ButtonGroupVisualModelExport();

            export.BaseTheme = this.BaseTheme;
            export.ActualDensity = this.ActualDensity;
            // The live array is stored in the export, not a copy of it.
            export.SelectedIndices = this.SelectedIndices;
            export.ActualItemCornerRadius = this.ActualItemCornerRadius;
            export.ActualItemBackgroundColor = AppearanceHelper.FromBrushExtended(this.ActualItemBackgroundColor);
            export.ActualItemTextColor = AppearanceHelper.FromBrushExtended(this.ActualItemTextColor);
            export.ActualItemBorderColor = AppearanceHelper.FromBrushExtended(this.ActualItemBorderColor);
            export.ActualItemBorderWidth = this.ActualItemBorderWidth;
            export.IsDisabled = this.IsDisabled;
            export.IsMultiSelect = this.IsMultiSelect;
            export.ButtonsModels = new System.Collections.Generic.List<ExportData.ButtonVisualModelExport>();

            for (int i = 0; i < this.Buttons.Count; i++)
            {
                // Button exports follow collection order, so their positions match the indices in
                // SelectedIndices.
                export.ButtonsModels.Add(this.Buttons[i].ExportVisualModel());
            }
            return export;
        }

        #endregion //Internal Methods


        #region Framework-Specific Methods

        #region LOB

        public void ProvideContainer(object container)
		{
            // The container is passed straight to the view. The model keeps no reference to it.
            this.View.OnContainerProvided(container);
        }
		
		#endregion //LOB

		#endregion //Framework-Specific Methods

        #endregion //Methods

        /// <summary>
        /// Raised only by ToggleSelection. Setting SelectedIndices directly does not raise it.
        /// </summary>
        public event ButtonGroupSelectionChangedEventHandler SelectionChanged;
    }
}
