using MyControlLib;
using PriviZo.Extension;
using iPhoneV2Lib;

namespace PriviZo.Functions.Wallpaper {
  #region Wallpaper Manager 3.0

  /// <summary>
  /// Wallpaper manager for 3.0 base firmware.
  /// </summary>
  class WallPaperMan30 : WallPaperManBase {
    /// <summary>
    /// Runs once, before this type is first used. A derived type has its own static constructor, so
    /// creating a WallPaperMan421 can call Startup more than once.
    /// </summary>
    static WallPaperMan30() {
      PriviZo.Startup();
    }
  }
  #endregion

  #region Wallpaper Manager 4.0

  /// <summary>
  /// Wallpaper manager for 4.0 base firmware.
  /// </summary>
  class WallPaperMan40 : WallPaperManBase {
    static WallPaperMan40() {
      PriviZo.Startup();
    }
  }
  #endregion

  #region Wallpaper Manager 4.2.1

  /// <summary>
  /// Wallpaper manager for 4.2.1 base firmware.
  /// </summary>
  class WallPaperMan421 : WallPaperMan40 {
    /// <summary>
    /// Startup is called here as well as in WallPaperMan40, so it runs again whenever this type is
    /// first used.
    /// </summary>
    static WallPaperMan421() {
      PriviZo.Startup();
    }
  }
  #endregion
}
