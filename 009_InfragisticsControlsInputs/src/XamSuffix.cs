/*
 * Wraps a Suffix implementation object in a templated control that joins an input group through
 * XamInputGroupItem. Construction hands the implementation to the base class and then supplies a
 * new Grid for it to draw into. OnApplyTemplate moves that grid into the template's PART_CONTENT.
 * IsDisabled and IsHover are kept in sync in both directions: dependency property changes are
 * written into the implementation, and implementation notifications are copied back with
 * SetCurrentValue and raised again as PropertyChanged.
 */
using System.Windows;
using System.Windows.Controls;
using Infragistics.Controls.Inputs.Implementation;

namespace Infragistics.Controls.Inputs
{
    public class XamSuffix : XamInputGroupItem
    {
        /// <summary>
        /// Drawing container created once per control and moved into each newly applied template.
        /// </summary>
        private Grid _contentGrid;

        public XamSuffix()
            : this(new Suffix())
        {

        }

        internal XamSuffix(Suffix impl)
            : base(impl)
        {
           
             
// The base constructor has already stored the implementation, which OnCreateImplementation reads
// through Implementation.
OnCreateImplementation();
            }

        internal Suffix Implementation
        {
            get
            {
                // Holds because both constructors pass a Suffix to the base.
                return (Suffix)(object)_implementation;
            }
        }

        public bool IsDisabled
        {
            get
            {
                return (bool)this.GetValue(XamSuffix.IsDisabledProperty);
                }
            set
            {
                this.SetValue(XamSuffix.IsDisabledProperty, value);
                }
            }

        public bool IsHover
        {
            get
            {
                return (bool)this.GetValue(XamSuffix.IsHoverProperty);
                }
            set
            {
                this.SetValue(XamSuffix.IsHoverProperty, value);
                }
            }

        public static readonly DependencyProperty IsDisabledProperty = Infragistics.DependencyPropertyUtilities.Register("IsDisabled", typeof(bool), typeof(XamSuffix), false, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            
// Hands the new value to the base helper, together with the property name and a setter that writes
// the value into the implementation.
XamInputGroupItem.SetInnerProperty<XamSuffix>((XamSuffix)(object)d, e.NewValue, delegate(XamSuffix c, object v)
            {
                c.Implementation.IsDisabled = (bool)v;
                }, "IsDisabled");
            });




        public static readonly DependencyProperty IsHoverProperty = Infragistics.DependencyPropertyUtilities.Register("IsHover", typeof(bool), typeof(XamSuffix), false, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            
// Same path as IsDisabled, for the hover state.
XamInputGroupItem.SetInnerProperty<XamSuffix>((XamSuffix)(object)d, e.NewValue, delegate(XamSuffix c, object v)
            {
                c.Implementation.IsHover = (bool)v;
                }, "IsHover");
            });




        public string ExportSerializedVisualModel()
        {
            return this.Implementation.ExportSerializedVisualModel();
        }

        public Infragistics.Controls.Inputs.ExportData.SuffixVisualModelExport ExportVisualModel()
        {
            return this.Implementation.ExportVisualModel();
        }

        public void OnAttachedToUI()
        {
            this.Implementation.OnAttachedToUI();
        }

        private void OnCreateImplementation()
        {
            // The default style is keyed by the XamSuffix type, and the new grid is given to the
            // implementation as its container.
            this.DefaultStyleKey = typeof(XamSuffix);
            this.SizeChanged += new SizeChangedEventHandler(this.XamSuffix_SizeChanged);
            this._contentGrid = new Grid();
            this.Implementation.ProvideContainer(this._contentGrid);
        }

        public void OnDetachedFromUI()
        {
            this.Implementation.OnDetachedFromUI();
        }

        internal override void OnImplementation_PropertyChanged(string propertyName)
        {
            // A null or empty name copies both values. SetCurrentValue keeps any binding or local
            // value on the property as its value source.
            if (string.IsNullOrEmpty(propertyName))
            {
                this.SetCurrentValue(XamSuffix.IsDisabledProperty, this.Implementation.IsDisabled);
                this.SetCurrentValue(XamSuffix.IsHoverProperty, this.Implementation.IsHover);
            }
            else
            {
                if (propertyName == "IsDisabled")
                {
                    this.SetCurrentValue(XamSuffix.IsDisabledProperty, this.Implementation.IsDisabled);
                }
                else
                {
                    if (propertyName == "IsHover")
                    {
                    this.SetCurrentValue(XamSuffix.IsHoverProperty, this.Implementation.IsHover);
                }
            }
        }
            // The base processes its own properties first; this class raises PropertyChanged only
            // for IsDisabled and IsHover.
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

        private void XamSuffix_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            
        }

        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            // A WPF element has only one parent, so the grid is removed from the old presenter
            // before it is attached to the new one. A template without a ContentControl named
            // PART_CONTENT makes the assignment below throw.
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
