using System;

namespace Telsano.Data
{
	#region Delegates

    /// <summary>
    /// Represents the method that will handle the NavigateRequested event.
    /// </summary>
    /// <param name="sender">The source of the event.</param>
    /// <param name="e">An EventArgs that contains the event data.</param>
        public delegate void AwNavigateRequestedEventHandler(object sender, AwNavigateRequestedEventArgs e);

	/// <summary>
	/// Represents the method that will handle the NavigateCompleted event.
	/// </summary>
    /// <param name="sender">The source of the event.</param>
    /// <param name="e">An EventArgs that contains the event data.</param>
	public delegate void AwNavigateCompletedEventHandler(object sender, AwNavigateCompletedEventArgs e);

	#endregion
}
