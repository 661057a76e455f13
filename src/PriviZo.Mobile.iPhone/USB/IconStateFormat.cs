/*
 * Two icon-state format versions, so default(IconStateFormat) is V1.
 */
namespace PriviZo.Mobile.iPhone.USB
{
	public enum IconStateFormat
	{
		V1 = 0,
		V2 = 1
	}
}
