using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Threading;

using Infragistics.Controls.Interactions.Primitives;
using Infragistics.Shared;
using Infragistics.Windows.Internal;
using Infragistics.Controls.Interactions;
using Infragistics.Windows.BusyIndicator;
using System.Windows.Media.Animation;

namespace Infragistics.Controls.Interactions
{
    #region XamBusyIndicator

	/// <summary>
	/// XamBusyIndicator for Silverlight/WPF is a system feedback control you can use to display when a system is either busy or making lengthy call outs for information.
	/// </summary>
	public partial class XamBusyIndicator : System.Windows.Controls.ContentControl
	
	{

        #region Class Overrides

		#region OnApplyTemplate

		/// <summary>
		/// Called when the template of the control is applied.
		/// </summary>
		public override void OnApplyTemplate()
		{
			// Whenever the template is applied, we need to create a new
			// BusyAnimationPresenter since it is referencing an element that may no longer exist on the control.
			this.CreateAnimationPresenter();
            
			base.OnApplyTemplate();

		}

		#endregion // OnApplyTemplate

        #endregion // Class Overrides

    }
    #endregion // XamBusyIndicator
}
