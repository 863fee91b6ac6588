/*
 * Keeps a button's native appearance in step with its pointer, focus and enabled state, and with
 * its style properties. Focus and hover handlers set flags and call UpdateButton. UpdateButton
 * paints the resolved Actual colors, border, corner radius and elevation onto the view, choosing
 * the disabled, focused, hovered or resting set. PropertyUpdatedOverride routes each changed
 * property name to the matching work. Style inputs go through UpdateButtonTheme, which resolves
 * every Actual value by display type. After a theme or density change, UpdateDefaults runs before
 * UpdateButtonTheme so that the resolution reads refreshed defaults.
 */
using System;
using System.Windows;
using System.ComponentModel;
using System.Windows.Controls;

using Infragistics.Controls.Theming.Implementation;
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Inputs.Implementation{
internal partial class Button : IWidgetInternalObject, INotifyPropertyChanged
{
		#region Methods
				#region Event Raisers
						/// <summary>
						/// Raises Clicked only while the button is enabled, so a disabled button
						/// swallows clicks without notifying subscribers.
						/// </summary>
						internal void OnClicked()
						{
								if (IsDisabled)
			        return;
				        // The null check skips raising when no handler is attached; each raise
				        // passes a new, empty ButtonClickEventArgs.
				        if (Clicked != null)
				            Clicked(this, new ButtonClickEventArgs());
						}
						internal void OnMouseDown()
						{
							
						}
						internal void OnMouseUp()
						{

						}
						/// <summary>
						/// OnBlurred and OnFocused only change the visual focus flag and repaint.
						/// The GotFocus and LostFocus events are raised separately by OnGotFocus
						/// and OnLostFocus.
						/// </summary>
						internal void OnBlurred()
						{
							IsFocused= false;
							UpdateButton();
						}
						internal void OnFocused()
						{
							IsFocused= true;
							UpdateButton();
						}
						/// <summary>
						/// Hover enter and leave toggle IsHover and repaint. UpdateButton still
						/// ignores the hover look when DisableHover is set or a higher-priority
						/// state applies.
						/// </summary>
						internal void OnMouseLeave()
						{
							IsHover=false;
							UpdateButton();
						}
						internal void OnMouseEnter()
						{
							IsHover=true;
							UpdateButton();
						}
						/// <summary>
						/// Raises GotFocus with a FocusEventArgs that has no targets filled in.
						/// </summary>
						internal void OnGotFocus()
						{
							if (GotFocus != null)
								GotFocus(this, new Infragistics.FocusEventArgs());
						}
						/// <summary>
						/// Forwards where focus went and where it came from through Target and
						/// FromTarget on the event args.
						/// </summary>
						internal void OnLostFocus(object lostFocusTo, object fromTarget)
						{
							if (LostFocus != null)
								LostFocus(this, new Infragistics.FocusEventArgs() { Target = lostFocusTo, FromTarget = fromTarget });
						}
				#endregion
				#region Helpers
						/// <summary>
						/// Paints the current state onto the native button and label. The state
						/// priority is the same in all three chains: disabled first, then focused
						/// (only when IsFocusStyleEnabled), then hovered (only when DisableHover is
						/// off), then resting. For example, a disabled button that also has focus
						/// and hover gets the disabled elevation, background and text color. It
						/// reads only Actual values, so UpdateButtonTheme must run first for a
						/// style change to show.
						/// </summary>
						private void UpdateButton()
						{

							// View.Button is the native background element; every border and
							// background setter below targets it.
							object backgroundObj = View.Button;

							 // When the native element does not exist yet, nothing is painted, not
							 // even the label. A later state or property change repaints it.
							 if(backgroundObj == null)
		            return;
							// Corner radius and border color are applied in every state. The
							// border color always comes from ActualBorderColor, whatever the
							// state.
							NativeUI.SetBorderRadius(backgroundObj,ActualCornerRadius);
							NativeUI.SetBorderColor(backgroundObj, ActualBorderColor);
							// A NaN border width means no width was resolved, so the native border
							// keeps whatever width it already has.
							if (!Double.IsNaN(ActualBorderWidth))
								NativeUI.SetBorderWidth(backgroundObj, new Thickness(ActualBorderWidth));

							// Elevation is applied together with the resolved ElevationMode, so a
							// change of mode alone also needs this call to take effect.
							if (IsDisabled)
							{
								View.UpdateShadowElevation(ActualDisabledElevation, ActualElevationMode);
							}

							else if (IsFocused && IsFocusStyleEnabled)
							{
								View.UpdateShadowElevation(ActualFocusElevation, ActualElevationMode);
							}
							else if (IsHover && !DisableHover)
							{
								View.UpdateShadowElevation(ActualHoverElevation, ActualElevationMode);
							}
							else
							{
								View.UpdateShadowElevation(ActualRestingElevation, ActualElevationMode);
							}

							// The background chain repeats the elevation chain's conditions, so
							// background and shadow always describe the same state.
							if (IsDisabled )
							{
								NativeUI.SetBackgroundColor(backgroundObj, ActualDisabledBackgroundColor);
							}

							else if (IsFocused && IsFocusStyleEnabled )
							{
								NativeUI.SetBackgroundColor(backgroundObj, ActualFocusBackgroundColor);
							}
							else if (IsHover && !DisableHover)
							{
								NativeUI.SetBackgroundColor(backgroundObj, ActualHoverBackgroundColor);
							}else
							{
								NativeUI.SetBackgroundColor(backgroundObj, ActualBackgroundColor);
							}

							// The first ripple color comes from the resolved ActualRippleColor.
							// The second argument is fixed and does not follow any property.
							View.UpdateRippleColors(ActualRippleColor, BrushUtil.FromArgb( 0x00,0x00,0x00,0x00));

							// A null TextStyle leaves the label's current style in place rather
							// than clearing it.
							if (TextStyle != null)
								View.UpdateTextStyle(TextStyle);

							// The label gets the same color as both text color and fill, so text
							// and any filled glyph content match in every state.
							if (IsDisabled)
							{
								NativeUI.SetColor(View.Label, ActualDisabledTextColor);
								NativeUI.SetFill(View.Label, ActualDisabledTextColor);
							}else if (IsFocused && IsFocusStyleEnabled)
							{
								NativeUI.SetColor(View.Label, ActualFocusTextColor);
								NativeUI.SetFill(View.Label, ActualFocusTextColor);
							}
							else if (IsHover && !DisableHover)
							{
								NativeUI.SetColor(View.Label, ActualHoverTextColor);
								NativeUI.SetFill(View.Label, ActualHoverTextColor);
							}
							else
							{
								NativeUI.SetColor(View.Label, ActualTextColor);
								NativeUI.SetFill(View.Label, ActualTextColor);
							}
						}
				#endregion
		#endregion

		#region Events
		/// <summary>
		/// Central change dispatcher, keyed by property name. Raw style inputs recompute the Actual
		/// values through UpdateButtonTheme. Changes to Actual values repaint through UpdateButton.
		/// Layout inputs only resize or realign the view. Names not listed in the switch are
		/// ignored.
		/// </summary>
		protected virtual void PropertyUpdatedOverride(String propertyName, object oldValue, object newValue)
		{

						// The case labels mix string literals with PropertyName constants. A
						// renamed property that is not listed here stops updating the look.
						switch(propertyName)
						{
								
										case "CornerRadius":
										case "RippleColor":
										case "RestingElevation":
										case "HoverElevation":
										case "HoverTextColor":
										case "FocusElevation":
										case "FocusTextColor":
										case "TextColor":
										case "BorderColor":
										case "BorderWidth":
										case "BackgroundColor":
										case "DisabledBackgroundColor":
										case "DisabledBorderColor":
										case "HoverBackgroundColor":
										case "FocusBackgroundColor":
										case "DisabledTextColor":
										case "DisabledElevation":
										case "ElevationMode":
										case FabTextColorPropertyName:
										case FlatCornerRadiusPropertyName:
										case IconCornerRadiusPropertyName:
										case FabBorderColorPropertyName:
										case FabBorderWidthPropertyName:
										case FabRippleColorPropertyName:
										case RaisedTextColorPropertyName:
										case FlatBorderColorPropertyName:
										case FlatRippleColorPropertyName:
										case FlatBorderWidthPropertyName:
										case FabCornerRadiusPropertyName:
										case IconBorderColorPropertyName:
										case IconRippleColorPropertyName:
										case IconBorderWidthPropertyName:
										case RaisedDisabledTextColorPropertyName:
										case RaisedDisabledElevationPropertyName:
										case FlatDisabledBorderColorPropertyName:
										case OutlinedBackgroundColorPropertyName:
										case FabHoverBackgroundColorPropertyName:
										case FabFocusBackgroundColorPropertyName:
										case IconDisabledBorderColorPropertyName:
										case OutlinedBorderColorPropertyName:
										case OutlinedBorderWidthPropertyName:
										case FlatBackgroundColorPropertyName:
										case IconBackgroundColorPropertyName:
										case OutlinedRippleColorPropertyName:
										case FabRestingElevationPropertyName:
										case RaisedBorderColorPropertyName:
										case RaisedRippleColorPropertyName:
										case RaisedBorderWidthPropertyName:
										case OutlinedTextColorPropertyName:
										case FabFocusElevationPropertyName:
										case FabFocusTextColorPropertyName:
										case FabHoverElevationPropertyName:
										case FabHoverTextColorPropertyName:
										case RaisedFocusElevationPropertyName:
										case RaisedHoverElevationPropertyName:
										case RaisedFocusTextColorPropertyName:
										case RaisedHoverTextColorPropertyName:
										case FlatRestingElevationPropertyName:
										case OutlinedCornerRadiusPropertyName:
										case FabDisabledTextColorPropertyName:
										case FabDisabledElevationPropertyName:
										case IconRestingElevationPropertyName:
										case RaisedRestingElevationPropertyName:
										case OutlinedFocusElevationPropertyName:
										case OutlinedFocusTextColorPropertyName:
										case OutlinedHoverElevationPropertyName:
										case OutlinedHoverTextColorPropertyName:
										case FabDisabledBorderColorPropertyName:
										case RaisedBackgroundColorPropertyName:
										case FlatDisabledTextColorPropertyName:
										case FlatDisabledElevationPropertyName:
										case IconDisabledTextColorPropertyName:
										case IconDisabledElevationPropertyName:
										case RaisedDisabledBackgroundColorPropertyName:
										case RaisedDisabledBorderColorPropertyName:
										case OutlinedDisabledTextColorPropertyName:
										case OutlinedDisabledElevationPropertyName:
										case RaisedHoverBackgroundColorPropertyName:
										case RaisedFocusBackgroundColorPropertyName:
										case FabDisabledBackgroundColorPropertyName:
										case RaisedCornerRadiusPropertyName:
										case FlatFocusElevationPropertyName:
										case FlatHoverElevationPropertyName:
										case FlatFocusTextColorPropertyName:
										case FlatHoverTextColorPropertyName:
										case FabBackgroundColorPropertyName:
										case IconFocusElevationPropertyName:
										case IconHoverElevationPropertyName:
										case IconFocusTextColorPropertyName:
										case IconHoverTextColorPropertyName:
										case FlatDisabledBackgroundColorPropertyName:
										case OutlinedDisabledBorderColorPropertyName:
										case IconDisabledBackgroundColorPropertyName:
										case FlatHoverBackgroundColorPropertyName:
										case FlatFocusBackgroundColorPropertyName:
										case OutlinedRestingElevationPropertyName:
										case IconHoverBackgroundColorPropertyName:
										case IconFocusBackgroundColorPropertyName:
										case FlatTextColorPropertyName:
										case IconTextColorPropertyName:
										case OutlinedDisabledBackgroundColorPropertyName:
										case OutlinedHoverBackgroundColorPropertyName:
										case OutlinedFocusBackgroundColorPropertyName:

												// Every shared, display-type-specific or default
												// style input leads to a full re-resolution, because
												// any of them can change the winner in a fallback
												// chain.
												UpdateButtonTheme();
												break;
										// An Undefined base theme is treated as Light when the
										// defaults are loaded. The defaults must be refreshed
										// before UpdateButtonTheme reads them.
										case BaseThemePropertyName:
											if(BaseTheme == BaseControlTheme.Undefined)
												UpdateDefaults( BaseControlTheme.Light );
											else
												 UpdateDefaults(BaseTheme);
											UpdateButtonTheme();
												break;
										// Disabling first recomputes the effective ripple flag and
										// the theme. It then lets the view react, and finally
										// repaints so the disabled colors and elevation take over.
										case IsDisabledPropertyName:
											// Ripple is effectively off when either IsDisabled or
											// DisableRipple is true; the same expression is reused
											// under DisableRipple below.
											ActualDisableRipple = IsDisabled | DisableRipple;
												UpdateButtonTheme();
												View.OnIsDisabledChanged();
												UpdateButton();
												break;
										// DisableRipple changes only the effective flag and the
										// resolved values. The view reacts when
										// ActualDisableRipple itself changes, in the case further
										// down.
										case DisableRipplePropertyName:
												ActualDisableRipple = IsDisabled | DisableRipple;
												UpdateButtonTheme();
												break;
									 // DisableHover and TextStyle are read directly by
									 // UpdateButton, so a repaint is enough and no theme
									 // resolution is needed.
									 case DisableHoverPropertyName:
										 case TextStylePropertyName:
												UpdateButton();
												break;
							 // The view is told about ripple changes only through the effective
							 // ActualDisableRipple value, never through the raw flags.
							 case ActualDisableRipplePropertyName:
												View.OnDisableRippleChanged();
												break;

							 // Changes to these resolved values only need a repaint; their sources
							 // were already resolved by UpdateButtonTheme.
							 case ActualDisabledTextColorPropertyName:
										 case ActualDisabledElevationPropertyName:
										 case ActualElevationModePropertyName:
										 case ActualBorderColorPropertyName:
										 case ActualFocusTextColorPropertyName:
										 case ActualHoverTextColorPropertyName:
										 case ActualTextColorPropertyName:
										case ActualBackgroundColorPropertyName:
										 case ActualDisabledBackgroundColorPropertyName:
										 case ActualDisabledBorderColorPropertyName:
										 case ActualHoverBackgroundColorPropertyName:
														
												UpdateButton();
												break;
							 // Density changes the defaults, so it follows the same path as
							 // BaseTheme: map the density, reload the defaults, then re-resolve
							 // the theme.
							 case DensityPropertyName:
												// Auto has no defaults of its own and is resolved to
												// XXSmall; any other density is used unchanged.
												ActualDensity = Density == ControlDisplayDensity.Auto ? ControlDisplayDensity.XXSmall : Density;
												if(BaseTheme == BaseControlTheme.Undefined)
													UpdateDefaults( BaseControlTheme.Light );
												else
													UpdateDefaults(BaseTheme);
												UpdateButtonTheme();
												break;
										 // Changes to border width, corner radius or effective
										 // density alter the rendered size, so the view is resized
										 // before the repaint.
										 case ActualBorderWidthPropertyName:
										 case ActualCornerRadiusPropertyName:
										 case ActualDensityPropertyName:


												// For Icon buttons the default corner radius depends
												// on ActualDensity, so the radius is recomputed
												// whenever density or radius changes.
												if (DisplayType == ButtonDisplayStyle.Icon)
														UpdateActualIconCornerRadius();

												View.UpdateSize();
												UpdateButton();
												break;
							 // Switching display type changes which fallback chain applies. The
							 // view is resized, the theme is re-resolved for the new type, and the
							 // button is repainted.
							 case DisplayTypePropertyName:
												View.UpdateSize();
												UpdateButtonTheme();
												UpdateButton();
												break;
										// Padding and FillAvailableSpace only affect layout, so
										// only the size is recalculated.
										case ContentPaddingRightPropertyName:
										 case ContentPaddingTopPropertyName:
										 case ContentPaddingBottomPropertyName:
										 case ContentPaddingLeftPropertyName:
										 case FillAvailableSpacePropertyName:
												View.UpdateSize();
												break;
										// Alignment changes only reposition the content inside the
										// button.
										case HorizontalContentAlignmentPropertyName:
										 case VerticalContentAlignmentPropertyName:
												View.UpdateContentAlignment();
												break;
										// DisablePointer is applied by rebuilding the native
										// button settings rather than by a repaint.
										case DisablePointerPropertyName:
												View.UpdateNativeButton();
												break;
										// The minimum is passed to the view before resizing, so
										// UpdateSize works with the new bound; MinHeight below
										// follows the same order.
										case MinWidthPropertyName:
												View.UpdateMinWidth( this.MinWidth );
												View.UpdateSize();
												break;
										case MinHeightPropertyName:
												View.UpdateMinHeight( this.MinHeight );
												View.UpdateSize();
												break;

						}

		}

#endregion
		/// <summary>
		/// Merges two radii corner by corner, treating NaN in the first as unset. For example,
		/// radius (NaN, 4, NaN, 4) with default (8, 8, 8, 8) gives (8, 4, 8, 4). Nested calls build
		/// a three-level chain: CornerRadius over the display-type radius over the default.
		/// </summary>
		private System.Windows.CornerRadius CombineRadius(System.Windows.CornerRadius radius, System.Windows.CornerRadius defaultRadius)
		{
				// The arguments are in CornerRadius constructor order: top-left, top-right,
				// bottom-right, bottom-left.
				return new System.Windows.CornerRadius (!Double.IsNaN(radius.TopLeft) ? radius.TopLeft : defaultRadius.TopLeft,
						!Double.IsNaN(radius.TopRight) ? radius.TopRight : defaultRadius.TopRight,
						!Double.IsNaN(radius.BottomRight) ? radius.BottomRight : defaultRadius.BottomRight,
						!Double.IsNaN(radius.BottomLeft) ? radius.BottomLeft : defaultRadius.BottomLeft);
		}

		/// <summary>
		/// Resolves every Actual style value for the current DisplayType. Each value takes the
		/// shared property if it is set, otherwise the display-type property, otherwise the
		/// display-type default. Colors count as unset when null, elevations when negative, and
		/// border widths when NaN. For example, with RestingElevation = -1 and
		/// RaisedRestingElevation = 2, a Raised button rests at elevation 2.
		/// </summary>
		private void UpdateButtonTheme()
		{
			// Elevation mode and the three shadow colors are resolved before the switch and do not
			// depend on display type. The shadow colors ignore any user setting and always take
			// their defaults.
			this.ActualElevationMode = ElevationMode == Theming.Implementation.ElevationMode.Undefined ? DefaultElevationMode : ElevationMode;
			this.ActualUmbraShadowColor = DefaultUmbraShadowColor;
			this.ActualPenumbraShadowColor = DefaultPenumbraShadowColor;
			this.ActualAmbientShadowColor = DefaultAmbientShadowColor;
			// A DisplayType value not listed below leaves all per-type Actual values as they were.
			switch(DisplayType)
			{

						// Raised, Outlined, Flat and Fab branches differ mainly in which per-type
						// and default members they read.
						case ButtonDisplayStyle.Raised:

								
								// The disabled border color is resolved here but is not read by
								// UpdateButton in this file.
								ActualDisabledBackgroundColor  =  DisabledBackgroundColor != null ? DisabledBackgroundColor 
										:  RaisedDisabledBackgroundColor!= null ?  RaisedDisabledBackgroundColor   : DefaultRaisedDisabledBackgroundColor;
								
								ActualDisabledBorderColor = DisabledBorderColor != null ? DisabledBorderColor 
										:  RaisedDisabledBorderColor != null ? RaisedDisabledBorderColor : DefaultRaisedDisabledBorderColor;

							 ActualDisabledTextColor = DisabledTextColor != null ? DisabledTextColor 
										:  RaisedDisabledTextColor != null ? RaisedDisabledTextColor :  DefaultRaisedDisabledTextColor;

							 // The >= 0 test makes 0 a valid explicit elevation, meaning a flat
							 // shadow, while any negative value falls through to the next level.
							 this.ActualDisabledElevation  =  DisabledElevation  >= 0 ?  DisabledElevation 
																:   (RaisedDisabledElevation  >= 0 ? RaisedDisabledElevation : DefaultRaisedDisabledElevation);

                this.ActualRestingElevation  	 =  RestingElevation >= 0 ? RestingElevation 
																 :  (RaisedRestingElevation >= 0 ? RaisedRestingElevation : DefaultRaisedRestingElevation);

                this.ActualHoverElevation  	 =  (HoverElevation >= 0 ? HoverElevation 
																 :  (RaisedHoverElevation >= 0 ? RaisedHoverElevation : DefaultRaisedHoverElevation));

                this.ActualFocusElevation  	 =  FocusElevation >= 0 ? FocusElevation 
																 :  (RaisedFocusElevation >= 0 ? RaisedFocusElevation : DefaultRaisedFocusElevation);
							 
								ActualBorderColor = BorderColor != null ? BorderColor : RaisedBorderColor != null ? RaisedBorderColor : DefaultRaisedBorderColor;
								ActualBackgroundColor = BackgroundColor != null ? BackgroundColor : RaisedBackgroundColor != null ? RaisedBackgroundColor : DefaultRaisedBackgroundColor;
								ActualHoverBackgroundColor = HoverBackgroundColor != null ? HoverBackgroundColor : RaisedHoverBackgroundColor != null ? RaisedHoverBackgroundColor : DefaultRaisedHoverBackgroundColor;
								// The inner call merges the per-type radius over the default
								// first, so any corner left NaN in CornerRadius falls back per
								// corner, not as a whole.
								ActualCornerRadius= CombineRadius(CornerRadius, CombineRadius(RaisedCornerRadius, DefaultRaisedCornerRadius));
								// Border width falls back as a whole value, not per side;
								// UpdateButton later applies it uniformly on all sides.
								ActualBorderWidth = !Double.IsNaN(BorderWidth) ? BorderWidth : (!Double.IsNaN(RaisedBorderWidth) ? RaisedBorderWidth: DefaultRaisedBorderWidth);
								ActualRippleColor = RippleColor != null ? RippleColor : RaisedRippleColor != null ? RaisedRippleColor : DefaultRaisedRippleColor;
								ActualFocusBackgroundColor = FocusBackgroundColor != null ? FocusBackgroundColor : RaisedFocusBackgroundColor != null ? RaisedFocusBackgroundColor : DefaultRaisedFocusBackgroundColor;
								ActualFocusTextColor = FocusTextColor != null ? FocusTextColor : RaisedFocusTextColor != null ? RaisedFocusTextColor : DefaultRaisedFocusTextColor;

								ActualTextColor = TextColor != null ? TextColor : RaisedTextColor != null ?  RaisedTextColor : DefaultRaisedTextColor;
								ActualHoverTextColor = HoverTextColor != null ? HoverTextColor : RaisedHoverTextColor != null ? RaisedHoverTextColor : DefaultRaisedHoverTextColor;
						break;
						// Here ActualBackgroundColor checks HoverBackgroundColor before
						// BackgroundColor. ActualHoverBackgroundColor reads only the
						// Outlined-specific member and its default.
						case ButtonDisplayStyle.Outlined:

								

								ActualDisabledBackgroundColor = DisabledBackgroundColor != null ? DisabledBackgroundColor : OutlinedDisabledBackgroundColor != null ? OutlinedDisabledBackgroundColor : DefaultOutlinedDisabledBackgroundColor;
								ActualDisabledBorderColor = DisabledBorderColor != null ? DisabledBorderColor : 
																OutlinedDisabledBorderColor != null ? OutlinedDisabledBorderColor : DefaultOutlinedDisabledBorderColor;
								ActualDisabledTextColor = DisabledTextColor != null ? DisabledTextColor : 
																OutlinedDisabledTextColor != null ? OutlinedDisabledTextColor : DefaultOutlinedDisabledTextColor;


								this.ActualDisabledElevation  =  DisabledElevation  >= 0 ?  
																DisabledElevation : (OutlinedDisabledElevation  >= 0 ? OutlinedDisabledElevation : DefaultOutlinedDisabledElevation);
								
								this.ActualRestingElevation  	 =  RestingElevation >= 0 ?  RestingElevation :  
																 (OutlinedRestingElevation >= 0 ? OutlinedRestingElevation : DefaultOutlinedRestingElevation);

								  this.ActualHoverElevation  	 =   (HoverElevation >= 0 ? HoverElevation : 
																 (OutlinedHoverElevation >= 0 ? OutlinedHoverElevation : DefaultOutlinedHoverElevation));

								this.ActualFocusElevation  	 =  FocusElevation >= 0 ?  FocusElevation :
																 (OutlinedFocusElevation >= 0 ? OutlinedFocusElevation : DefaultOutlinedFocusElevation);

								ActualBorderColor = BorderColor != null ? BorderColor : OutlinedBorderColor != null ? OutlinedBorderColor : DefaultOutlinedBorderColor;
								ActualBackgroundColor = HoverBackgroundColor != null ? HoverBackgroundColor : BackgroundColor != null ? BackgroundColor : 
								                        OutlinedBackgroundColor != null ? OutlinedBackgroundColor : DefaultOutlinedBackgroundColor;

								ActualHoverBackgroundColor =  OutlinedHoverBackgroundColor != null ? OutlinedHoverBackgroundColor : DefaultOutlinedHoverBackgroundColor;
								ActualCornerRadius= CombineRadius(CornerRadius, CombineRadius(OutlinedCornerRadius, DefaultOutlinedCornerRadius));
								ActualBorderWidth = !Double.IsNaN(BorderWidth) ? BorderWidth : 
								                    (!Double.IsNaN(OutlinedBorderWidth) ? OutlinedBorderWidth : DefaultOutlinedBorderWidth);

								ActualRippleColor = RippleColor != null ? RippleColor : OutlinedRippleColor != null ? OutlinedRippleColor : DefaultOutlinedRippleColor;
								ActualFocusBackgroundColor = FocusBackgroundColor != null ? FocusBackgroundColor : OutlinedFocusBackgroundColor != null ? OutlinedFocusBackgroundColor : DefaultOutlinedFocusBackgroundColor;
								
								ActualFocusTextColor = FocusTextColor != null ? FocusTextColor : OutlinedFocusTextColor != null ? OutlinedFocusTextColor : DefaultOutlinedFocusTextColor;
								ActualTextColor = TextColor != null ? TextColor :  OutlinedTextColor != null ? OutlinedTextColor : DefaultOutlinedTextColor;
								ActualHoverTextColor = HoverTextColor != null ? HoverTextColor : OutlinedHoverTextColor != null ? OutlinedHoverTextColor : DefaultOutlinedHoverTextColor;
						break;
						// Flat follows the same three-level chains as Raised, using the Flat
						// members.
						case ButtonDisplayStyle.Flat:

								
								ActualDisabledBackgroundColor = DisabledBackgroundColor != null ? DisabledBackgroundColor : FlatDisabledBackgroundColor != null ? FlatDisabledBackgroundColor : DefaultFlatDisabledBackgroundColor;
								ActualDisabledBorderColor = DisabledBorderColor != null ? DisabledBorderColor : FlatDisabledBorderColor != null ? FlatDisabledBorderColor : DefaultFlatDisabledBorderColor;
								ActualDisabledTextColor = DisabledTextColor != null ? DisabledTextColor : FlatDisabledTextColor != null ? FlatDisabledTextColor : DefaultFlatDisabledTextColor;
							

								this.ActualDisabledElevation  =  DisabledElevation  >= 0 ?  DisabledElevation : (FlatDisabledElevation  >= 0 ? FlatDisabledElevation : DefaultFlatDisabledElevation);
                this.ActualRestingElevation  	 =  RestingElevation >= 0 ? RestingElevation : (FlatRestingElevation >= 0 ? FlatRestingElevation : DefaultFlatRestingElevation);
								  this.ActualHoverElevation  	 =  HoverElevation >= 0 ? HoverElevation : (FlatHoverElevation >= 0 ? FlatHoverElevation : DefaultFlatHoverElevation);
								this.ActualFocusElevation  	 =  FocusElevation >= 0 ? FocusElevation : (FlatFocusElevation >= 0 ? FlatFocusElevation : DefaultFlatFocusElevation);
								ActualBorderColor = BorderColor != null ? BorderColor : FlatBorderColor != null ? FlatBorderColor : DefaultFlatBorderColor;
								ActualBackgroundColor = BackgroundColor != null ? BackgroundColor : FlatBackgroundColor != null ? FlatBackgroundColor : DefaultFlatBackgroundColor;
								ActualHoverBackgroundColor = HoverBackgroundColor != null ? HoverBackgroundColor : FlatHoverBackgroundColor != null ? FlatHoverBackgroundColor : DefaultFlatHoverBackgroundColor;
								ActualCornerRadius= CombineRadius(CornerRadius, CombineRadius(FlatCornerRadius, DefaultFlatCornerRadius));
								ActualBorderWidth = !Double.IsNaN(BorderWidth) ? BorderWidth : (!Double.IsNaN(FlatBorderWidth) ? FlatBorderWidth : DefaultFlatBorderWidth);
								ActualRippleColor = RippleColor != null ? RippleColor : FlatRippleColor != null ? FlatRippleColor : DefaultFlatRippleColor;
								ActualFocusBackgroundColor = FocusBackgroundColor != null ? FocusBackgroundColor : FlatFocusBackgroundColor != null ? FlatFocusBackgroundColor : DefaultFlatFocusBackgroundColor;
								ActualFocusTextColor = FocusTextColor != null ? FocusTextColor : FlatFocusTextColor != null ? FlatFocusTextColor : DefaultFlatFocusTextColor;
								ActualTextColor = TextColor != null ? TextColor : FlatTextColor != null ? FlatTextColor :  DefaultFlatTextColor;
								ActualHoverTextColor = HoverTextColor != null ? HoverTextColor : FlatHoverTextColor != null ? FlatHoverTextColor :  DefaultFlatHoverTextColor;
						break;
						// Icon differs from the others only in corner radius, which goes through
						// UpdateActualIconCornerRadius so that the density-dependent default
						// applies.
						case ButtonDisplayStyle.Icon:
								
								ActualDisabledBackgroundColor = DisabledBackgroundColor != null ? DisabledBackgroundColor : IconDisabledBackgroundColor != null ? IconDisabledBackgroundColor : DefaultIconDisabledBackgroundColor;
								ActualDisabledBorderColor = DisabledBorderColor != null ? DisabledBorderColor : IconDisabledBorderColor != null ? IconDisabledBorderColor : DefaultIconDisabledBorderColor;
								ActualDisabledTextColor = DisabledTextColor != null ? DisabledTextColor : IconDisabledTextColor != null ? IconDisabledTextColor : DefaultIconDisabledTextColor;


								this.ActualDisabledElevation  =  DisabledElevation  >= 0 ?  
																DisabledElevation : (IconDisabledElevation  >= 0 ? IconDisabledElevation : DefaultIconDisabledElevation);
								
								this.ActualRestingElevation  	 =  RestingElevation >= 0 ?  RestingElevation :  
																 (IconRestingElevation >= 0 ? IconRestingElevation : DefaultIconRestingElevation);

								  this.ActualHoverElevation  	 =   (HoverElevation >= 0 ? HoverElevation : 
																 (IconHoverElevation >= 0 ? IconHoverElevation : DefaultIconHoverElevation));

								this.ActualFocusElevation  	 =  FocusElevation >= 0 ?  FocusElevation :
																 (IconFocusElevation >= 0 ? IconFocusElevation : DefaultIconFocusElevation);

								ActualBorderColor = BorderColor != null ? BorderColor : IconBorderColor != null ? IconBorderColor : DefaultIconBorderColor;
								ActualBackgroundColor = BackgroundColor != null ? BackgroundColor : IconBackgroundColor != null ? IconBackgroundColor : DefaultIconBackgroundColor;

								ActualHoverBackgroundColor =  HoverBackgroundColor != null ? HoverBackgroundColor : IconHoverBackgroundColor != null ? IconHoverBackgroundColor : DefaultIconHoverBackgroundColor;
								// This needs ActualDensity to be current; the density case in
								// PropertyUpdatedOverride updates it before calling
								// UpdateButtonTheme.
								this.UpdateActualIconCornerRadius();
								ActualBorderWidth = !Double.IsNaN(BorderWidth) ? BorderWidth : (!Double.IsNaN(IconBorderWidth) ? IconBorderWidth : DefaultIconBorderWidth);
								ActualRippleColor = RippleColor != null ? RippleColor : IconRippleColor != null ? IconRippleColor : DefaultIconRippleColor;
								ActualFocusBackgroundColor = FocusBackgroundColor != null ? FocusBackgroundColor : IconFocusBackgroundColor != null ? IconFocusBackgroundColor : DefaultIconFocusBackgroundColor;
								ActualFocusTextColor = FocusTextColor != null ? FocusTextColor : IconFocusTextColor != null ? IconFocusTextColor : DefaultIconFocusTextColor;
								ActualTextColor = TextColor != null ? TextColor : IconTextColor != null ?  IconTextColor : DefaultIconTextColor;
								ActualHoverTextColor = HoverTextColor != null ? HoverTextColor : IconHoverTextColor != null ? IconHoverTextColor : DefaultIconHoverTextColor;
						break;
						// Fab follows the same three-level chains, using the Fab members.
						case ButtonDisplayStyle.Fab:
								
								
								ActualDisabledBackgroundColor = DisabledBackgroundColor != null ? DisabledBackgroundColor : FabDisabledBackgroundColor != null ? FabDisabledBackgroundColor : DefaultFabDisabledBackgroundColor;
								ActualDisabledBorderColor = DisabledBorderColor != null ? DisabledBorderColor : FabDisabledBorderColor != null ? FabDisabledBorderColor : DefaultFabDisabledBorderColor;
								ActualDisabledTextColor = DisabledTextColor != null ? DisabledTextColor : FabDisabledTextColor != null ? FabDisabledTextColor : DefaultFabDisabledTextColor;


								this.ActualDisabledElevation  =  DisabledElevation  >= 0 ?  DisabledElevation : (FabDisabledElevation  >= 0 ? FabDisabledElevation : DefaultFabDisabledElevation);
								
								this.ActualRestingElevation  	 =  RestingElevation >= 0 ?  RestingElevation :
																 (FabRestingElevation >= 0 ? FabRestingElevation : DefaultFabRestingElevation);

								  this.ActualHoverElevation  	 =  HoverElevation >= 0 ? HoverElevation :
																(FabHoverElevation >= 0 ? FabHoverElevation : DefaultFabHoverElevation);

								this.ActualFocusElevation  	 =  FocusElevation >= 0 ?  FocusElevation :
																 (FabFocusElevation >= 0 ? FabFocusElevation : DefaultFabFocusElevation);

								ActualBorderColor = BorderColor != null ? BorderColor : FabBorderColor != null ? FabBorderColor : DefaultFabBorderColor;
								ActualBackgroundColor = BackgroundColor != null ? BackgroundColor : FabBackgroundColor != null ? FabBackgroundColor : DefaultFabBackgroundColor;

								ActualHoverBackgroundColor =  HoverBackgroundColor != null ? HoverBackgroundColor : FabHoverBackgroundColor != null ? FabHoverBackgroundColor : DefaultFabHoverBackgroundColor;
								ActualCornerRadius= CombineRadius(CornerRadius, CombineRadius(FabCornerRadius, DefaultFabCornerRadius));
							 ActualBorderWidth = !Double.IsNaN(BorderWidth) ? BorderWidth : (!Double.IsNaN(FabBorderWidth) ? FabBorderWidth : DefaultFabBorderWidth);
								ActualRippleColor = RippleColor != null ? RippleColor : FabRippleColor != null ? FabRippleColor : DefaultFabRippleColor;
								ActualFocusBackgroundColor = FocusBackgroundColor != null ? FocusBackgroundColor : FabFocusBackgroundColor != null ? FabFocusBackgroundColor : DefaultFabFocusBackgroundColor;
								ActualFocusTextColor = FocusTextColor != null ? FocusTextColor : FabFocusTextColor != null ? FabFocusTextColor : DefaultFabFocusTextColor;

								ActualTextColor = TextColor != null ? TextColor : FabTextColor != null ? FabTextColor : DefaultFabTextColor;
								ActualHoverTextColor = HoverTextColor != null ? HoverTextColor : FabHoverTextColor != null ? FabHoverTextColor : DefaultFabHoverTextColor;
						break;

			}

		}
		/// <summary>
		/// Icon form of the radius chain: CornerRadius, then IconCornerRadius, then the default
		/// after it is adjusted for density.
		/// </summary>
		private void UpdateActualIconCornerRadius()
		{
				this.ActualCornerRadius = this.CombineRadius(this.CornerRadius, this.CombineRadius(this.IconCornerRadius, this.GetResolvedDefaultIconCornerRadius(this.DefaultIconCornerRadius)));
		}

		/// <summary>
		/// Chooses the icon default radius from ActualDensity. Medium forces a uniform radius of
		/// 16; every other density, including values not listed, returns the given default
		/// unchanged.
		/// </summary>
		private System.Windows.CornerRadius GetResolvedDefaultIconCornerRadius(System.Windows.CornerRadius defaultIconCornerRadius)
		{
				switch (this.ActualDensity)
				{
						case ControlDisplayDensity.XXSmall:
								return defaultIconCornerRadius;
						case ControlDisplayDensity.XSmall:
								return defaultIconCornerRadius;
						case ControlDisplayDensity.Small:
								return defaultIconCornerRadius;
						case ControlDisplayDensity.Medium:
								// For example, at Medium density with CornerRadius and
								// IconCornerRadius all NaN, all four corners resolve to 16.
								return new System.Windows.CornerRadius(16.0);
						default:
								return defaultIconCornerRadius;
				}
		}
}}
