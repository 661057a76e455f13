using System.Security.Cryptography;


namespace PriviZo.Mobile.iPhone.USB
{
	/*
	commandType
	starting  ：开始
	running  ：运行中..
	completed  ： 完成
	failed  ：失败
	 */
	public enum AppOperationStatus
	{
		/// <summary>
		/// Start is 0, so an unset status reads as Start, not Unknow.
		/// </summary>
		Start = 0,
		Running,
		Completed,
		Failed,
		Unknow
	}
	public enum ArchiveMode
	{
		All = 0,
		DocumentsOnly,
		ApplicationOnly,
		Unknow
	}
}
