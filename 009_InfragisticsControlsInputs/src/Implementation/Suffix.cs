/*
 * Model for a suffix item in an input group. The constructor builds a SuffixView, links it back to
 * this model and initializes it. Property setters raise change notifications only on real changes,
 * and PropertyUpdatedOverride asks the view to recompute its vertical shift when the input group
 * or shift type changes. Container, attach, detach and child-content calls pass straight to the
 * view. Export snapshots shift type, hover, disabled state and name into an export object that can
 * also be serialized.
 */
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using Infragistics;
using System.Windows.Media.Animation;
using Infragistics.Controls.Inputs.ExportData;

namespace Infragistics.Controls.Inputs.Implementation
{
    #region Suffix

    [WpfWidget("XamSuffix")]
    [UwpWidget("XamSuffix")]
    [WidgetAttribute("Suffix")]
    [WidgetElement]
    [WidgetDependencyProperty]
    [XamWrapper]
    [MainWidget("Suffix")]
    [TSWidget("XSuffix")]
    [JsonAPIWidget("Suffix")]
    [TSClientName("XSuffix", AllowObfuscation = true)]
    [BlazorIgnore]
    internal class Suffix : InputGroupItem
	{
		#region Public / Internal

        internal override XamInputGroupItem CreateExternalObject()
        {
            // The wrapper's change handler is invoked once right after construction, before it is
            // returned.
            var external = new XamSuffix(this);
            external.OnImplementation_PropertyChanged(string.Empty);
            return external;
        }

        #region Constructor
        public Suffix()
		{
            // The view receives its Model before OnInit runs, so initialization code in the view
            // can already reach this instance.
            var view = new SuffixView();
			view.Model = this;
            this.View = view;

            this.View.OnInit();
		}
		#endregion Constructor

		#region View


        [DontObfuscate]
        protected internal ISuffixView View
		{
			get;
			set;
		}

		#endregion View

        #region ShiftType

        internal const string ShiftTypePropertyName = "ShiftType";
        private SuffixShiftType _shiftType;
        /// <summary>
        /// A changed value raises a notification, and PropertyUpdatedOverride then repositions the
        /// view. Setting the same value does neither.
        /// </summary>
        internal SuffixShiftType ShiftType
        {
            get
            {
                return this._shiftType;
            }
            set
            {
                var oldValue = this._shiftType;
                this._shiftType = value;
                if (oldValue != _shiftType)
                    this.OnPropertyChanged(ShiftTypePropertyName, oldValue, value);
            }
        }

        #endregion //ShiftType

        #region Protected methods

        protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
		{
			// The base class handles its own properties first. Both cases below end in the same
			// view call, because the shift is recomputed whenever either input changes.
			base.PropertyUpdatedOverride(propertyName, oldValue, newValue);

		    if (propertyName == InputGroupPropertyName)
		        this.OnInputGroupChanged();
            else if (propertyName == ShiftTypePropertyName)
		        this.OnShiftTypeChanged();


		}
        private void OnShiftTypeChanged()
        {
            this.View.UpdateShiftPosition();
        }
        private void OnInputGroupChanged()
        {
            this.View.UpdateShiftPosition();
        }
        private void UpdateSuffixTheme()
		{
		}
		private void UpdateSuffix()
		{
		}

		#endregion Protected methods

		#region Misc

        #region IsHover
        internal const string IsHoverPropertyName = "IsHover";
        private bool _isHover;

        /// <summary>
        /// The view's mouse handlers call these methods. IsHover notifies only when the flag
        /// actually flips, so repeated enter events are harmless.
        /// </summary>
        internal void OnMouseEnter()
        {
            this.IsHover = true;
        }

        internal void OnMouseLeave()
        {
            this.IsHover = false;
        }
        public bool IsHover
        {
            get { return _isHover; }
            set
            {
                var oldValue = _isHover;
                _isHover = value;
                if(oldValue != _isHover)
                    this.OnPropertyChanged(IsHoverPropertyName, oldValue, value);
            }
        }
        #endregion //IsHover

        #region IsDisabled

        internal const string IsDisabledPropertyName = "IsDisabled";

        private bool _isDisabled;

        [TSClientName("disabled")]
        [JSClientName("disabled")]
        public bool IsDisabled
        {
            get { return _isDisabled; }
            // Same change-only notification pattern as IsHover. The client name attributes expose
            // it as "disabled".
            set
            {
                var oldValue = _isDisabled;
                _isDisabled = value;
                if(oldValue != _isDisabled)
                    this.OnPropertyChanged(IsDisabledPropertyName, oldValue, value);
            }
        }

        #endregion //IsDisabled

        private bool _suffixChanging;

        #endregion Misc

        #region WPF

        internal void OnViewReady()
        {
        }

        #endregion

        #region IInputElement

        [DontObfuscate]
        public void OnDetachedFromUI()
        {
            this.View.OnDetachedFromUI();
        }

        [DontObfuscate]
        public void OnAttachedToUI()
        {
            this.View.OnAttachedToUI();
        }

        protected virtual bool IsValid()
        {
            // Validity is delegated to the view. SuffixView.Ready returns true unconditionally.
            return this.View.Ready();
        }

        [JAVASuppressWidgetMember]
        public SuffixVisualModelExport ExportVisualModel()
        {
            return Export();
        }

        public string ExportSerializedVisualModel()
        {
            // Builds a new snapshot on every call before serializing it, so the string reflects
            // the current property values.
            return Export().Serialize();
        }

        internal SuffixVisualModelExport Export()
        {
            // ShiftType is cast to the public Inputs enum, which relies on both enums sharing the
            // same underlying values. Name comes from the base item.
            return new SuffixVisualModelExport
            {
                ShiftType = (Inputs.SuffixShiftType)this.ShiftType,
                IsHover = this.IsHover,
                IsDisabled = this.IsDisabled,
                Name = Name
            };
        }

        #endregion
        #region IInputGroupItem

        [DontObfuscate]
        internal void AppendContentChild(object content)
        {
            // The view adds the content to its inner grid, which exists only after
            // ProvideContainer has been given a non-null container.
            this.View.AppendSubContent(content);
        }

        public void ProvideContainer(object container)
        {
            // Passing null makes the view unhook its mouse events instead of building content.
            this.View.OnContainerProvided(container);
        }
        #endregion
        #endregion
    }

    #endregion // Suffix

}
