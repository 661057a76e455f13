using System;

namespace PriviZo.Functions.Wallpaper {
  /// <summary>
  /// Raised by an IManager when its photo list changes.
  /// </summary>
  public class ManagerEventArgs : EventArgs {
  }

  /// <summary>
  /// Raised by an ISync while it syncs with the device.
  /// </summary>
  public class ProgressEventArgs : EventArgs {
  }
}
