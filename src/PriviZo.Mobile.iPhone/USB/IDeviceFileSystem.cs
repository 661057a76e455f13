/*
 * Defines the file-system contract for a connected device: managing directories and files,
 * querying paths and sizes, and copying between computer and phone in both directions. Most
 * operations return a bool for success. The transfer overloads add optional progress and
 * completion delegates, and some take a list by ref for file names.
 */
using System.Collections.Generic;

namespace PriviZo.Mobile.iPhone.USB
{
	public interface IDeviceFileSystem
	{
		/// <summary>
		/// Unlike RootDirectory, this has a setter, so code holding the interface can change the
		/// connection state.
		/// </summary>
		bool IsConnected { get; set; }
		string RootDirectory { get; }

		//dir
		bool Rename(string srcPath, string dstPath);
		bool CreateDirectory(string path);
		bool DeleteDirectory(string path, bool recursive);
		bool DeleteDirectory(string path);
		bool DeleteFile(string path);

		bool Exists(string path);
		long FileSize(string path);
		long GetTotalSize(List<string> paths);

		string[] GetDirectories(string path);
		iPhoneFileInfo GetFileInfo(string path);
		List<iPhoneFileInfo> GetFileInfos(string path);
		string[] GetFiles(string path);
		string[] GetFiles(string path, bool includeDirs);

		/// <summary>
		/// Because of params, callers can pass zero or more names after path.
		/// </summary>
		bool HasDirectories(string path, params string[] args);
        bool IsDirectory(string path);


		bool CopyToPhone(string sourceOnComputer, string destinationOniPhone);
		/// <summary>
		/// FileList is passed by ref, so the implementation can replace the caller's list instance
		/// as well as add to it.
		/// </summary>
		bool CopyToPhone(string sourceOnComputer, string destinationOniPhone, ref List<string> FileList);

		/// <summary>
		/// DataTransferDelegate reports progress, and DataTransferCompletedDelegate reports the end
		/// of the transfer.
		/// </summary>
		bool CopyToPhone(string sourceOnComputer, string destinationOniPhone, DataTransferDelegate progressCallback, DataTransferCompletedDelegate completedCallback);
		bool CopyToPhone(string sourceOnComputer, string destinationOnPhone, DataTransferDelegate progressCallback, DataTransferCompletedDelegate completedCallback, ref List<string> FileList);



		bool DownFromPhone(string sourceOniPhone, string destinationOnComputer);
		bool DownFromPhone(string sourceOniPhone, string destinationOnComputer, ref List<string> FileList);

		bool DownFromPhone(string sourceOniPhone, string destinationOnComputer, DataTransferDelegate progressCallback, DataTransferCompletedDelegate completedCallback);
		bool DownFromPhone(string sourceOnPhone, string destinationOnComputer, DataTransferDelegate progressCallback, DataTransferCompletedDelegate completedCallback, ref List<string> FileList);

	}
}
