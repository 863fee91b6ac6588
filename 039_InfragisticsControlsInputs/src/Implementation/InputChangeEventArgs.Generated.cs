/*
 * Event data for the input's change and composition events, carrying the text value and whether a
 * composition is still in progress. Input fills it when raising Change, Changing and
 * CompositionEnd. The public wrapper is created on demand through IWidgetInternalObject.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Media.Animation;
using System.Windows.Media.Effects;
using System.Runtime.CompilerServices;
using Infragistics.Shared;
using Infragistics.Documents.Report.Text;
using Infragistics.Documents.Report;
using Infragistics.Documents.Report.Layout;
using Infragistics.Controls.Maps;
using Infragistics.Controls;
using Infragistics.Controls.Charts;
using Infragistics.Controls.Charts.Util;
using Infragistics.Controls.Charts.Primitives;
using Infragistics.Controls.Core;
using Infragistics.Controls.GridControl;
using Infragistics.Controls.Interactions;
using Infragistics.Controls.Inputs;
using Infragistics.Controls.Inputs.ExportData;
using Infragistics.Controls.Inputs.Implementation;
using Infragistics.Controls.Interactions.Primitives;
using Infragistics.Controls.Layouts;
using Infragistics.Controls.Layouts.Primitives;
using Infragistics.Controls.Layouts.Report;
using Infragistics.Controls.Layouts.Report.Text;
using Infragistics.TokenStream;
using System.Windows.Automation.Peers;
using Infragistics.Controls.Menus;
using Infragistics.Controls.Menus.Implementation;
using Infragistics.Controls.Menus.Primitives;
using Infragistics.Controls.Schedules;
using Infragistics.Controls.Schedules.Primitives;
using System.Reflection.Emit;
using System.Windows.Markup;
using System.Windows.Threading;


namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>
	/// Setters are internal, so only the implementation fills the data and handlers can only read
	/// it.
	/// </summary>
	[UwpWidget]
	[XamWidget]
	[WpfWidget]
	internal class InputChangeEventArgs : System.EventArgs, IWidgetInternalObject
	{internal Infragistics.Controls.Inputs.InputChangeEventArgs ExternalObject;virtual internal Infragistics.Controls.Inputs.InputChangeEventArgs CreateExternalObject() { var newExternalObject = new Infragistics.Controls.Inputs.InputChangeEventArgs(this); newExternalObject.OnImplementation_PropertyChanged(string.Empty); return newExternalObject; }
	#region IWidgetInternalObject Members

	/// <summary>
	/// Returns the stored wrapper or, when none is set, one built by CreateExternalObject.
	/// </summary>
	object IWidgetInternalObject.ExternalObject { get { return ExternalObject ?? CreateExternalObject(); } }
	#endregion


	#region Value
	public string Value { get; internal set; }

	#endregion // Value

	#region IsCompositionInProgress
	/// <summary>
	/// Read from the view when Change or Changing is raised. CompositionEnd leaves it false.
	/// </summary>
	public bool IsCompositionInProgress { get; internal set; }

	#endregion // IsCompositionInProgress
	}
}
