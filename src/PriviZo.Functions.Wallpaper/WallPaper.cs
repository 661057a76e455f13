/*
 * Declares the public wallpaper contract: an edit-state enum, a flags enum of wallpaper targets,
 * and interfaces for a photo manager that owns photos, for the photos themselves, and for syncing
 * with a device while reporting progress.
 */
using System;
using System.Windows.Forms;


namespace PriviZo.Functions.Wallpaper {
  #region Public Interface

  /// <summary>
  /// Edit State
  /// </summary>
  public enum EditState {
    S_Old, S_New, S_Del,
  }

  /// <summary>
  /// Each value is its own bit, so Both is 4 and not LockBackground | HomeBackground, which would
  /// be 3.
  /// </summary>
  [Flags]
  public enum SetWallpaperType { LockBackground = 1, HomeBackground = 2, Both = 4, Unknow = 8, }

  /// <summary>
  /// IManager
  /// </summary>
  public interface IManager {
    event EventHandler<ManagerEventArgs> ManagerEvent;

    IPhoto[] Add(String[] path);
    Boolean Del(IPhoto[] photo);

    IPhoto[] Photos { get; }
  }

  /// <summary>
  /// IPhoto
  /// </summary>
  public interface IPhoto {
    IManager Manager { get; }
    String LocalPath { get; }
    String LocalThumbPath { get; }
    /// <summary>
    /// The only settable member of IPhoto, so callers can mark a photo with an EditState.
    /// </summary>
    EditState State { get; set; }

  }

  /// <summary>
  /// ISync, Sync from/to device.
  /// </summary>
  public interface ISync {
    /// <summary>
    /// Raised while SyncFrom or SyncTo runs, carrying ProgressEventArgs.
    /// </summary>
    event EventHandler<ProgressEventArgs> SyncProgressEvent;

    Boolean SyncFrom();
    Boolean SyncTo();
  }
  #endregion
}
