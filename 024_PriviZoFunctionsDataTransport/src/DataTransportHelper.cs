using System.Windows.Forms;
namespace PriviZo.Functions.DataTransport
{
	/// <summary>
	/// Empty internal placeholder sharing the DataTransport namespace with the other helper file.
	/// </summary>
	internal class DataTransportHelper
	{
	
	}
}
