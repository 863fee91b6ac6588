/*
 * Wraps a Prefix implementation object in a templated control that joins an input group through
 * XamInputGroupItem. The constructor hands the implementation to the base class and then gives it
 * a new Grid as its container. OnApplyTemplate places that grid inside the template's
 * PART_CONTENT. IsDisabled and IsHover flow in both directions: dependency property changes are
 * written into the implementation, and implementation notifications are copied back with
 * SetCurrentValue and raised again as PropertyChanged.
 */
using System.Windows;
using System.Windows.Controls;
using Infragistics.Controls.Inputs.Implementation;

namespace Infragistics.Controls.Inputs
{
    public class XamPrefix : XamInputGroupItem
    {
        /// <summary>
        /// Container handed to the implementation at construction; it is moved into PART_CONTENT
        /// each time a template is applied.
        /// </summary>
        private Grid _contentGrid;

        public XamPrefix()
            : this(new Prefix())
        {

        }

        internal XamPrefix(Prefix impl)
            : base(impl)
        {
           
             
// Runs after the base constructor has stored the implementation, because OnCreateImplementation
// reaches it through Implementation.
OnCreateImplementation();
            }

        internal Prefix Implementation
        {
            get
            {
                // The cast succeeds because both constructors pass a Prefix to the base.
                return (Prefix)(object)_implementation;
            }
        }

        public bool IsDisabled
        {
            get
            {
                return (bool)this.GetValue(XamPrefix.IsDisabledProperty);
                }
            set
            {
                this.SetValue(XamPrefix.IsDisabledProperty, value);
                }
            }

        public bool IsHover
        {
            get
            {
                return (bool)this.GetValue(XamPrefix.IsHoverProperty);
                }
            set
            {
                this.SetValue(XamPrefix.IsHoverProperty, value);
                }
            }

        public static readonly DependencyProperty IsDisabledProperty = Infragistics.DependencyPropertyUtilities.Register("IsDisabled", typeof(bool), typeof(XamPrefix), false, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            
// Writes the new value into the implementation through the base helper, passing the property name
// along with the setter.
XamInputGroupItem.SetInnerProperty<XamPrefix>((XamPrefix)(object)d, e.NewValue, delegate(XamPrefix c, object v)
            {
                c.Implementation.IsDisabled = (bool)v;
                }, "IsDisabled");
            });




        public static readonly DependencyProperty IsHoverProperty = Infragistics.DependencyPropertyUtilities.Register("IsHover", typeof(bool), typeof(XamPrefix), false, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            
// Same path as IsDisabled, for the hover state.
XamInputGroupItem.SetInnerProperty<XamPrefix>((XamPrefix)(object)d, e.NewValue, delegate(XamPrefix c, object v)
            {
                c.Implementation.IsHover = (bool)v;
                }, "IsHover");
            });




        public string ExportSerializedVisualModel()
        {
            return this.Implementation.ExportSerializedVisualModel();
        }

        public Infragistics.Controls.Inputs.ExportData.PrefixVisualModelExport ExportVisualModel()
        {
            return this.Implementation.ExportVisualModel();
        }

        public void OnAttachedToUI()
        {
            this.Implementation.OnAttachedToUI();
        }

        private void OnCreateImplementation()
        {
            // The control's default style is looked up under the XamPrefix type, and the new grid
            // becomes the implementation's container.
            this.DefaultStyleKey = typeof(XamPrefix);
            this.SizeChanged += new SizeChangedEventHandler(this.XamPrefix_SizeChanged);
            this._contentGrid = new Grid();
            this.Implementation.ProvideContainer(this._contentGrid);
        }

        public void OnDetachedFromUI()
        {
            this.Implementation.OnDetachedFromUI();
        }

        internal override void OnImplementation_PropertyChanged(string propertyName)
        {
            // A null or empty name refreshes both properties. SetCurrentValue changes the value
            // without replacing a binding or local value on the property.
            if (string.IsNullOrEmpty(propertyName))
            {
                this.SetCurrentValue(XamPrefix.IsDisabledProperty, this.Implementation.IsDisabled);
                this.SetCurrentValue(XamPrefix.IsHoverProperty, this.Implementation.IsHover);
            }
            else
            {
                if (propertyName == "IsDisabled")
                {
                    this.SetCurrentValue(XamPrefix.IsDisabledProperty, this.Implementation.IsDisabled);
                }
                else
                {
                    if (propertyName == "IsHover")
                    {
                    this.SetCurrentValue(XamPrefix.IsHoverProperty, this.Implementation.IsHover);
                }
            }
        }
            // The base handles its own properties first; PropertyChanged is raised here only for
            // the two names this class owns.
            base.OnImplementation_PropertyChanged(propertyName);
            if (propertyName == "IsDisabled" || propertyName == "IsHover")
            {
                this.OnPropertyChanged(propertyName);
            }
        }

        public void ProvideContainer(object container)
        {
            this.Implementation.ProvideContainer(container);
        }

        private void XamPrefix_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            
        }

        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            // The grid is detached from the previous template's presenter before it is attached to
            // the new one, because a WPF element can have only one parent. The template must
            // contain a ContentControl named PART_CONTENT, or the assignment below throws.
            if (this.RootContent != null)
                this.RootContent.Content = null;
            this.RootContent = (ContentControl)this.GetTemplateChild("PART_CONTENT");
            this.RootContent.Content = this._contentGrid;
        }

        /// <summary>
        /// Presenter from the current template; it is kept so the grid can be detached when the
        /// template is replaced.
        /// </summary>
        internal ContentControl RootContent { get; set; }
    }
}
