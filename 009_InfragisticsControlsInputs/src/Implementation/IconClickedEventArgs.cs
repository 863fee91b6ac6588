namespace Infragistics.Controls.Inputs.Implementation
{
	using System;

	/// <summary>
	/// Event args for an icon clicked event.
	/// </summary>
	internal class IconClickedEventArgs : EventArgs
	{
		#region Constructor

		/// <summary>
		/// Constructs an instance of <see cref="IconClickedEventArgs"/>.
		/// </summary>
		public IconClickedEventArgs()
		{
		}

		#endregion
		#region Properties

		#region Handled

		/// <summary>
		/// Gets/sets whether the event has been handled.
		/// </summary>
		public bool Handled
		{
			set;
			get;
		} 

		#endregion
		#endregion
	}
}
