/*
 * Models a prefix item of an input group and hands its visual work to a PrefixView created in the
 * constructor. Property setters report changes with old and new values. PropertyUpdatedOverride
 * turns a change of the input group or of ShiftType into a call to View.UpdateShiftPosition. Mouse
 * enter and leave toggle IsHover, while attach, detach, container and content calls are forwarded
 * straight to the view. Export copies the current state into a PrefixVisualModelExport, which can
 * also be serialized to a string.
 */
using System.Windows;
using System.Windows.Shell;
using System.Windows.Threading;
using System.Windows.Media.Animation;
using System.Runtime.CompilerServices;
using Infragistics;
using System.Windows;
using Infragistics;
using Infragistics.Controls.Editors.Primitives;

namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>
	/// Represents a view model class for prefixes.
	/// </summary>
	[UwpWidget("XamPrefix")]
	[WpfWidget("XamPrefix")]
	[Widget("Prefix")]
	[WidgetElement]
	[WidgetDependencyProperty]
	[XamWrapper()]
	[MainWidget("Prefix")]
	[TSWidget("XPrefix")]
	[JsonAPIWidget("Prefix")]
	[TSClientName("XPrefix", AllowObfuscation=true)]
	[BlazorIgnore]
	internal class Prefix : InputGroupItem
	{
		#region Overrides

		#region CreateExternalObject

		/// <summary>
		/// Builds the public XamPrefix wrapper around this model and returns it as the base
		/// XamInputGroupItem type, so it can stand in for the base class's factory.
		/// </summary>
		internal override Infragistics.Controls.Inputs.XamInputGroupItem CreateExternalObject()
		{
			XamPrefix ret = new XamPrefix(this);
			ret.OnImplementation_PropertyChanged(string.Empty);
			return ret;
		}

		#endregion //CreateExternalObject		
		#endregion //Overrides

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="Prefix"/> class.
		/// </summary>
		public Prefix()
		{
			// The view gets its Model before OnInit runs, so initialization can already reach this
			// model; View must be set here because the members below that use it call it without a
			// null check.
			var view = new PrefixView();
			view.Model = this;
			this.View = view;
			this.View.OnInit();
		}

		#endregion //Constructor	

		#region View

		/// <summary>
		/// Gets or sets the associated <see cref="View"/>.
		/// </summary>
		[DontObfuscate]
		protected internal IPrefixView View
		{
			get;
			set;
		}

		#endregion //View							


		#region Internal functionality

		#region ShiftType


		/// <summary>
		/// Shared with PropertyUpdatedOverride, which compares the reported property name against
		/// this constant.
		/// </summary>
		internal const string ShiftTypePropertyName = "ShiftType";

		private PrefixShiftType _shiftType;
        /// <summary>
        /// Gets or sets the shift type.
        /// </summary>
        internal PrefixShiftType ShiftType
		{
			get
			{
				return this._shiftType;
			}
			set
			{
				var oldValue = this._shiftType;
				this._shiftType = value;
				// Only a real change reaches OnPropertyChanged; assigning the same shift type
				// again reports nothing.
				if (oldValue != this._shiftType)
				{
					this.OnPropertyChanged(ShiftTypePropertyName, oldValue, value);
				}
			}
		}
		#endregion

		private bool _prefixChanging;

		#region Methods

        #region Overrides

		#region PropertyUpdatedOverride
        /// <summary>
        /// Called when property is updated.
        /// </summary>
        protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
		{
			// The base handling runs first; then an input group change or a shift type change both
			// lead to UpdateShiftPosition, and other names need nothing here.
			base.PropertyUpdatedOverride(propertyName, oldValue, newValue);

			if (propertyName == InputGroupPropertyName)
			{
				this.OnInputGroupChanged();
			}
			else if (propertyName == ShiftTypePropertyName)
			{
				this.OnShiftTypeChanged();
			}
		}
		#endregion
		#endregion

		#region OnShiftTypeChanged
		private void OnShiftTypeChanged()
		{
			this.View.UpdateShiftPosition();
		}
		#endregion

		#region OnInputGroupChanged
		private void OnInputGroupChanged()
		{
			this.View.UpdateShiftPosition();
		}
		#endregion

        #region UpdatePrefixTheme
        private void UpdatePrefixTheme()
		{
		}
		#endregion

		#region UpdatePrefix        
		private void UpdatePrefix()
		{
		}
		#endregion

        #region OnMouseEnter
        /// <summary>
        /// Hover state is kept on the model as IsHover, so it is part of what Export reports.
        /// </summary>
        internal void OnMouseEnter()
		{
			this.IsHover = true;
		}
		#endregion

		#region OnMouseLeave
		internal void OnMouseLeave()
		{
			this.IsHover = false;
		}
		#endregion

		#region IsHover
		/// <summary>
		/// IsHover is public and notifies like the other properties; OnMouseEnter and OnMouseLeave
		/// are what set it here.
		/// </summary>
		internal const string IsHoverPropertyName = "IsHover";
		private bool _isHover;
		/// <summary>
        /// Gets or sets whether the underlying container is hover.
        /// </summary>
        public bool IsHover
		{
			get
			{
				return this._isHover;
			}
			set
			{
				var oldValue = this._isHover;
				this._isHover = value;
				if (oldValue != this._isHover)
				{
					this.OnPropertyChanged(IsHoverPropertyName, oldValue, value);
				}
			}
		}
		#endregion

		#region IsDisabled
		internal const string IsDisabledPropertyName = "IsDisabled";
		private bool _isDisabled;

        
        /// <summary>
        /// Exposed to script clients under the name disabled; like the other setters it reports
        /// only real changes.
        /// </summary>
        [TSClientName("disabled")]
        
        [JSClientName("disabled")]
        public bool IsDisabled
		{
			get
			{
				return this._isDisabled;
			}
			set
			{
				var oldValue = this._isDisabled;
				this._isDisabled = value;
				if (oldValue != this._isDisabled)
				{
					this.OnPropertyChanged(IsDisabledPropertyName, oldValue, value);
				}
			}
		}
		#endregion

		#region OnViewReady

        internal void OnViewReady()
		{
		
		}
		#endregion

		#region OnDetachedFromUI
        [DontObfuscate]
        public void OnDetachedFromUI()
		{
			// Attach and detach are forwarded to the view, and the model keeps no state of its own
			// about them.
			this.View.OnDetachedFromUI();
		}
		#endregion

		#region OnAttachedToUI
        [DontObfuscate]
        public void OnAttachedToUI()
		{
			this.View.OnAttachedToUI();
		}
		#endregion

		#region IsValid
		/// <summary>
		/// Returns whether the associated view is ready.
		/// </summary>
		protected virtual bool IsValid()
		{
			// Readiness is decided by the view alone.
			return this.View.Ready();
		}
		#endregion
        #endregion

		#endregion //Internal functionality        		

        #region ExportVisualModel
        /// <summary>
        /// Creates and returns the prefix in object form tailored for exporting.
        /// </summary>
        [JAVASuppressWidgetMember()]
        public Infragistics.Controls.Inputs.ExportData.PrefixVisualModelExport ExportVisualModel()
		{
			return this.Export();
		}
        /// <summary>
        /// Creates and returns the prefix in serialized form tailored for exporting.
        /// </summary>		
        public string ExportSerializedVisualModel()
		{
			return this.Export().Serialize();
		}
        internal Infragistics.Controls.Inputs.ExportData.PrefixVisualModelExport Export()
		{
			// Each call builds a new snapshot; ShiftType is cast to the public PrefixShiftType
			// enum, which maps by underlying value.
			return new Infragistics.Controls.Inputs.ExportData.PrefixVisualModelExport()
                {                    
                    ShiftType = (Infragistics.Controls.Inputs.PrefixShiftType)this.ShiftType,
					IsHover = this.IsHover,
                    IsDisabled = this.IsDisabled,
                    Name = this.Name
                };
        }        
		#endregion
      


		#region Structure


		#region AppendContentChild
        [DontObfuscate]
		internal void AppendContentChild(object content)
		{
            // Content is passed to the view unchanged; the model keeps no list of children.
            this.View.AppendSubContent(content);
        }
		#endregion

		#endregion


        #region ProvideContainer

        /// <summary>
        /// Called when the container for the prefix is provided.
        /// </summary>	
        /// <param name="container"></param>        
        public void ProvideContainer(object container)
        {
            // The container object is handed to the view, which decides how to use it.
            this.View.OnContainerProvided(container);
        }
        #endregion
    }
}
