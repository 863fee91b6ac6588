/*
 * Holds the input group's public state, forwards UI lifecycle calls to its View, and builds an
 * exportable snapshot of its current look. Each settable property stores the new value first and
 * raises the property-change notification only when it differs from the old one. Export reads the
 * actual appearance values, then walks Inputs and sorts each child into a per-kind list of
 * exported models, naming unnamed children on the way. The label count is cached on first read and
 * kept until ResetLabelCount clears it. ShouldInputBeShown combines that count with
 * ActualIsExpanded.
 */
using Infragistics;
using Infragistics.Controls.Inputs;
using Infragistics.Controls.Inputs.ExportData;
using Infragistics.Controls.Inputs.Primitives;
using Infragistics.Controls.Theming.Implementation;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Markup;

namespace Infragistics.Controls.Inputs.Implementation {
    internal partial class InputGroup : IWidgetInternalObject, INotifyPropertyChanged {

        internal void OnViewReady() {
        }

        /// <summary>
        /// Setting the value it already holds raises no notification; only a real change reaches
        /// OnPropertyChanged with both old and new values.
        /// </summary>
        public double SearchTypeHoverUnderlineOpacity {
            get {
                return _searchTypeHoverUnderlineOpacity;
            }
            set {
                double oldValue = _searchTypeHoverUnderlineOpacity;
                _searchTypeHoverUnderlineOpacity = value;
                if (oldValue != _searchTypeHoverUnderlineOpacity) {
                    OnPropertyChanged(SearchTypeHoverUnderlineOpacityPropertyName, oldValue, value);
                }
            }
        }

        public double SearchTypeFocusUnderlineOpacity {
            get {
                return _searchTypeFocusUnderlineOpacity;
            }
            set {
                double oldValue = _searchTypeFocusUnderlineOpacity;
                _searchTypeFocusUnderlineOpacity = value;
                if (oldValue != _searchTypeFocusUnderlineOpacity) {
                    OnPropertyChanged(SearchTypeFocusUnderlineOpacityPropertyName, oldValue, value);
                }
            }
        }

        public double SearchTypeFocusUnderlineRippleOpacity {
            get {
                return _searchTypeFocusUnderlineRippleOpacity;
            }
            set {
                double oldValue = _searchTypeFocusUnderlineRippleOpacity;
                _searchTypeFocusUnderlineRippleOpacity = value;
                if (oldValue != _searchTypeFocusUnderlineRippleOpacity) {
                    OnPropertyChanged(SearchTypeFocusUnderlineRippleOpacityPropertyName, oldValue, value);
                }
            }
        }

        public double SearchTypeUnderlineRippleOpacity {
            get {
                return _searchTypeUnderlineRippleOpacity;
            }
            set {
                double oldValue = _searchTypeUnderlineRippleOpacity;
                _searchTypeUnderlineRippleOpacity = value;
                if (oldValue != _searchTypeUnderlineRippleOpacity) {
                    OnPropertyChanged(SearchTypeUnderlineRippleOpacityPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Brush does not overload the equality operators, so this is a reference comparison:
        /// assigning a different Brush instance with the same color still raises a notification.
        /// </summary>
        public System.Windows.Media.Brush SearchTypeBackgroundColor {
            get {
                return _searchTypeBackgroundColor;
            }
            set {
                System.Windows.Media.Brush oldValue = _searchTypeBackgroundColor;
                _searchTypeBackgroundColor = value;
                if (oldValue != _searchTypeBackgroundColor) {
                    OnPropertyChanged(SearchTypeBackgroundColorPropertyName, oldValue, value);
                }
            }
        }

        // EXPANDED
        public bool IsExpanded {
            get {
                return _isExpanded;
            }
            set {
                bool oldValue = _isExpanded;
                _isExpanded = value;
                if (oldValue != _isExpanded) {
                    OnPropertyChanged(IsExpandedPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Writes the backing fields directly rather than through IsExpanded, so no IsExpanded
        /// change notification is raised here; it clears both the value and the user flag before
        /// calling VerifyExpanded.
        /// </summary>
        internal void ResetIsExpanded() {
            this._isExpanded = false;
            this._hasUserIsExpanded = false;
            VerifyExpanded();
        }

        public bool IsHovered {
            get {
                return _isHovered;
            }
            // The setter is internal, so hover state can be changed only from inside this assembly
            // while anyone can read it; IsFocused and ActualIsExpanded follow the same pattern.
            internal set {
                bool oldValue = _isHovered;
                _isHovered = value;
                if (oldValue != _isHovered) {
                    OnPropertyChanged(IsHoveredPropertyName, oldValue, value);
                }
            }
        }

        public bool IsFocused {
            get {
                return _isFocused;
            }
            internal set {
                bool oldValue = _isFocused;
                _isFocused = value;
                if (oldValue != _isFocused) {
                    OnPropertyChanged(IsFocusedPropertyName, oldValue, value);
                }
            }
        }

        public bool ActualIsExpanded {
            get {
                return _actualIsExpanded;
            }
            internal set {
                bool oldValue = _actualIsExpanded;
                _actualIsExpanded = value;
                if (oldValue != _actualIsExpanded) {
                    OnPropertyChanged(ActualIsExpandedPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets/sets the border color when the IG is set to Focused state via the control or API.
        /// </summary>					
        public Brush FocusBorderColor {
            get {
                return _focusBorderColor;
            }
            set {
                Brush oldValue = _focusBorderColor;
                _focusBorderColor = value;
                if (oldValue != _focusBorderColor) {
                    // Reports the change under a literal property name rather than a name
                    // constant, so the two must be kept in step.
                    OnPropertyChanged("FocusBorderColor", oldValue, value);
                }
            }
        }

        #region INotifyPropertyChanged
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        #endregion

        /// <summary>
        /// Passes straight through to View, which must already be set when the UI detaches or
        /// attaches.
        /// </summary>
        [DontObfuscate]
        public void OnDetachedFromUI() {
            View.OnDetachedFromUI();
        }
        [DontObfuscate]
        public void OnAttachedToUI() {
            View.OnAttachedToUI();
        }

        /// <summary>
        /// Script clients see this property under the name "disabled".
        /// </summary>
        [JSClientName("disabled")]
        [TSClientName("disabled")]
        public bool IsDisabled {
            get {
                return _isDisabled;
            }
            set {
                bool oldValue = _isDisabled;
                _isDisabled = value;
                if (oldValue != _isDisabled) {
                    OnPropertyChanged(IsDisabledPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Asks the view of every input, then every label, prefix and suffix, to recompute its
        /// shift position, one child kind after another.
        /// </summary>
        [DontObfuscate]
        internal void EnsureShift() {
            ForInputs(l =>
            {
                l.View.UpdateShiftPosition();
            });
            ForLabels(l => {
                l.View.UpdateShiftPosition();
            });
            ForPrefixes(l => {
                l.View.UpdateShiftPosition();
            });
            ForSuffixes(l => {
                l.View.UpdateShiftPosition();
            });
        }

        /// <summary>
        /// Validity here means only that the view reports itself ready; subclasses may override
        /// this.
        /// </summary>
        protected virtual bool IsValid() {
            return this.View.Ready();
        }

        [JAVASuppressWidgetMemberAttribute()]
        public InputGroupVisualModelExport ExportVisualModel() {
            InputGroupVisualModelExport result = this.Export();
            return result;
        }

        /// <summary>
        /// Builds a fresh export on each call and returns its serialized string form.
        /// </summary>
        public string ExportSerializedVisualModel() {
            var visualModel = this.Export();
            var serializedVisualModel = visualModel.Serialize();
            return serializedVisualModel;
        }

        /// <summary>
        /// Builds a new export object on every call, copying the current actual values; brush
        /// values go through AppearanceHelper.FromBrushExtended.
        /// </summary>
        internal InputGroupVisualModelExport Export() {
            InputGroupVisualModelExport result = new InputGroupVisualModelExport();

            result.ActualDensity = this.ActualDensity;

            result.BaseTheme = this.BaseTheme;

            result.ActualBorderColor = AppearanceHelper.FromBrushExtended(ActualBorderColor);
            result.ActualBorderWidth = ActualBorderWidth;
            result.ActualFocusBorderWidth = ActualFocusBorderWidth;
            result.ActualCornerRadius = ActualCornerRadius;
            result.ActualContentPadding = ActualContentPadding;

            result.ActualUnderlineWidth = this.ActualUnderlineWidth;
            result.ActualUnderlineRippleWidth = this.ActualUnderlineRippleWidth;
            result.ActualHoverUnderlineWidth = this.ActualHoverUnderlineWidth;
            result.ActualUnderlineColor = AppearanceHelper.FromBrushExtended(this.ActualUnderlineColor);
            result.ActualUnderlineRippleColor = AppearanceHelper.FromBrushExtended(this.ActualUnderlineRippleColor);
            result.ActualUnderlineOpacity = this.ActualUnderlineOpacity;
            result.ActualHoverUnderlineOpacity = this.ActualHoverUnderlineOpacity;
            result.ActualFocusUnderlineOpacity = this.ActualFocusUnderlineOpacity;
            result.ActualFocusUnderlineRippleOpacity = this.ActualFocusUnderlineRippleOpacity;
            result.ActualUnderlineRippleOpacity = this.ActualUnderlineRippleOpacity;

            result.ActualBackgroundColor = AppearanceHelper.FromBrushExtended(ActualBackgroundColor);

            result.ActualIsExpanded = ActualIsExpanded;

            result.IsHovered = IsHovered;
            result.IsFocused = IsFocused;
            result.IsDisabled = IsDisabled;
            // All four lists start empty, so a group with no children exports four empty lists
            // rather than nulls.
            result.PrefixModels = new List<PrefixVisualModelExport>();
            result.LabelModels = new List<LabelVisualModelExport>();
            result.InputModels = new List<InputVisualModelExport>();
            result.SuffixModels = new List<SuffixVisualModelExport>();
            // Type tests run in the order Prefix, Label, Input, Suffix, and only the first match
            // applies; a child matching none of them is left out of the export. An unnamed child
            // is named from how many models of its kind are already in the list. For children
            // [Label "A", Label unnamed, Input unnamed], the second label becomes "Label1" and the
            // input "Input0". The name is written onto the child itself, so it stays after export.
            for (int i = 0; i < this.Inputs.Count; i++) {
                if (this.Inputs[i] is Prefix) {
                    if (this.Inputs[i].Name == null) {
                        this.Inputs[i].Name = "Prefix" + (result.PrefixModels.Count).ToString();
                    }
                    result.PrefixModels.Add(((Prefix)this.Inputs[i]).ExportVisualModel());
                } else if (this.Inputs[i] is Label) {
                    if (this.Inputs[i].Name == null) {
                        this.Inputs[i].Name = "Label" + (result.LabelModels.Count).ToString();
                    }
                    result.LabelModels.Add(((Label)this.Inputs[i]).ExportVisualModel());
                } else if (this.Inputs[i] is Input) {
                    if (this.Inputs[i].Name == null) {
                        this.Inputs[i].Name = "Input" + (result.InputModels.Count).ToString();
                    }
                    result.InputModels.Add(((Input)this.Inputs[i]).ExportVisualModel());
                } else if (this.Inputs[i] is Suffix) {
                    if (this.Inputs[i].Name == null) {
                        this.Inputs[i].Name = "Suffix" + (result.SuffixModels.Count).ToString();
                    }
                    result.SuffixModels.Add(((Suffix)this.Inputs[i]).ExportVisualModel());
                }
            }

            return result;
        }

        /// <summary>
        /// Hands the container object unchanged to the view; this class does no work with it.
        /// </summary>
        public void ProvideContainer(object container) {

            this.View.OnContainerProvided(container);

        }

        /// <summary>
        /// Has only a getter, so callers change the children through the collection and cannot swap
        /// the collection itself.
        /// </summary>
        [WidgetDependencyProperty(false)]
        [LogicalChildren]
        [JsonAPITreatAsCollection]
        [DontObfuscate]
        public InputGroupInputCollection Inputs {
            get {
                return _inputs;
            }
        }

        /// <summary>
        /// A null labelCount means the count has not been taken. The first read counts the labels
        /// that ForLabels visits, stores the total, and returns it; later reads reuse the stored
        /// number.
        /// </summary>
        int LabelCount {
            get {
                if (labelCount == null) {
                    int count = 0;
                    ForLabels(l =>
                    {
                        count++;
                    });
                    labelCount = count;
                }
                return labelCount.Value;
            }

        }

        /// <summary>
        /// Clears the cache so the next LabelCount read recounts the labels.
        /// </summary>
        void ResetLabelCount() {
            labelCount = null;
        }

        bool HasAtLeastOneLabel {
            get {
                return this.LabelCount > 0;
            }
        }

        /// <summary>
        /// True when there are no labels at all, or when the group is actually expanded. With zero
        /// labels it is true whether expanded or not; with one label and ActualIsExpanded false it
        /// is false.
        /// </summary>
        bool ShouldInputBeShown {
            get {
                return !HasAtLeastOneLabel || (this.ActualIsExpanded);
            }
        }
    }

}
