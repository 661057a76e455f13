using DriverDetchor;
using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
namespace PriviZo.Functions.DataTransport
{
	public class DeviceResult
	{
		public int Type;
		public bool IsInstallDriver;
		public DriverDetchor.DriverInfo DriverInfo;
	}
}
namespace PriviZo.Functions.DataTransport.Properties
{
	[System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")]
	[System.Diagnostics.DebuggerNonUserCodeAttribute()]
	internal class Resources
	{
		private static System.Resources.ResourceManager resourceMan;
		private static System.Globalization.CultureInfo resourceCulture;
		internal Resources()
		{
		}
		/// <summary>
		///   Returns the cached ResourceManager instance used by this class.
		/// </summary>
		[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
		internal static global::System.Resources.ResourceManager ResourceManager
		{
			get
			{
				if (object.ReferenceEquals(resourceMan, null))
				{
					System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("PriviZo.Functions.DataTransport.Properties.Resources", typeof(Resources).Assembly);
					resourceMan = temp;
				}
				return resourceMan;
			}
		}
		/// <summary>
		///   Overrides the current thread's CurrentUICulture property for all
		///   resource lookups using this strongly typed resource class.
		/// </summary>
		[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
		internal static global::System.Globalization.CultureInfo Culture
		{
			get
			{
				return resourceCulture;
			}
			set
			{
				resourceCulture = value;
			}
		}
internal static System.Drawing.Bitmap background_white
		{
			get
			{
				object obj = ResourceManager.GetObject("background_white", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap button
		{
			get
			{
				object obj = ResourceManager.GetObject("button", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap button_d
		{
			get
			{
				object obj = ResourceManager.GetObject("button_d", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap button_h
		{
			get
			{
				object obj = ResourceManager.GetObject("button_h", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap close
		{
			get
			{
				object obj = ResourceManager.GetObject("close", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap close_d
		{
			get
			{
				object obj = ResourceManager.GetObject("close_d", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap close_h
		{
			get
			{
				object obj = ResourceManager.GetObject("close_h", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap minimize
		{
			get
			{
				object obj = ResourceManager.GetObject("minimize", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap minimize_d
		{
			get
			{
				object obj = ResourceManager.GetObject("minimize_d", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap minimize_h
		{
			get
			{
				object obj = ResourceManager.GetObject("minimize_h", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap ad_to_ip
		{
			get
			{
				object obj = ResourceManager.GetObject("ad_to_ip", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap android
		{
			get
			{
				object obj = ResourceManager.GetObject("android", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap ask
		{
			get
			{
				object obj = ResourceManager.GetObject("ask", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap ask2
		{
			get
			{
				object obj = ResourceManager.GetObject("ask2", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap background
		{
			get
			{
				object obj = ResourceManager.GetObject("background", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap dopod
		{
			get
			{
				object obj = ResourceManager.GetObject("dopod", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap icon_Android
		{
			get
			{
				object obj = ResourceManager.GetObject("icon_Android", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap icon_iphone
		{
			get
			{
				object obj = ResourceManager.GetObject("icon_iphone", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap icon_Restore
		{
			get
			{
				object obj = ResourceManager.GetObject("icon_Restore", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap icon_s60
		{
			get
			{
				object obj = ResourceManager.GetObject("icon_s60", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap icon_wm
		{
			get
			{
				object obj = ResourceManager.GetObject("icon_wm", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap ImgBottomBtn_Down
		{
			get
			{
				object obj = ResourceManager.GetObject("ImgBottomBtn_Down", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap ImgBottomBtn_Hover
		{
			get
			{
				object obj = ResourceManager.GetObject("ImgBottomBtn_Hover", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap ImgBottomBtn_Leave
		{
			get
			{
				object obj = ResourceManager.GetObject("ImgBottomBtn_Leave", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap ip_to_ip
		{
			get
			{
				object obj = ResourceManager.GetObject("ip_to_ip", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap iphone
		{
			get
			{
				object obj = ResourceManager.GetObject("iphone", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap iphone底01
		{
			get
			{
				object obj = ResourceManager.GetObject("iphone底01", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap Item_Selected
		{
			get
			{
				object obj = ResourceManager.GetObject("Item_Selected", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap last
		{
			get
			{
				object obj = ResourceManager.GetObject("last", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap LG
		{
			get
			{
				object obj = ResourceManager.GetObject("LG", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap logo
		{
			get
			{
				object obj = ResourceManager.GetObject("logo", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap newask
		{
			get
			{
				object obj = ResourceManager.GetObject("newask", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap nokia
		{
			get
			{
				object obj = ResourceManager.GetObject("nokia", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap nokia_to_ip
		{
			get
			{
				object obj = ResourceManager.GetObject("nokia_to_ip", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap phoneconnect
		{
			get
			{
				object obj = ResourceManager.GetObject("phoneconnect", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap question
		{
			get
			{
				object obj = ResourceManager.GetObject("question", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap s60
		{
			get
			{
				object obj = ResourceManager.GetObject("s60", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap samsung
		{
			get
			{
				object obj = ResourceManager.GetObject("samsung", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap sonyericsson
		{
			get
			{
				object obj = ResourceManager.GetObject("sonyericsson", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap titleBg
		{
			get
			{
				object obj = ResourceManager.GetObject("titleBg", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap wm
		{
			get
			{
				object obj = ResourceManager.GetObject("wm", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap wm_to_ip
		{
			get
			{
				object obj = ResourceManager.GetObject("wm_to_ip", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap 一键转机1
		{
			get
			{
				object obj = ResourceManager.GetObject("一键转机1", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
		internal static System.Drawing.Bitmap 一键转机品手机品牌
		{
			get
			{
				object obj = ResourceManager.GetObject("一键转机品手机品牌", resourceCulture);
				return ((System.Drawing.Bitmap)(obj));
			}
		}
	}
}
namespace PriviZo.Functions.DataTransport
{
	using System.Diagnostics;
	using System;
	class ExportAgent
	{
	}
}
