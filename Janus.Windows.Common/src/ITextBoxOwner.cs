/*
 * Exposes a WinForms TextBox through an owner, plus a settable default-menu flag.
 */
using System.Windows.Forms;
namespace Janus.Windows.Common
{
	public interface ITextBoxOwner
	{
		TextBox TextBoxControl { get; }

		bool UseDefaultMenu { get; set; }
	} 
}
