namespace WindowsMobile {

/// <summary>
/// Screen details read lazily from the connected device and cached per instance.
/// </summary>
public sealed class Screen {

   public Screen () {}

   public int 
   HorizontalSize {
      get {
         // Zero means not yet read, so a device that reports 0 is queried again on every access.
         if (horizontalSize == 0) {
            // Physical width in millimetres; with a pixel width of 240 and 48 mm this gives 5
            // pixels per millimetre.
            horizontalSize = RAPI.Instance.GetDeviceCapabilities (DeviceCaps.HorizontalSize);   // Holds physical screen width, in millimeters.
         }
         return horizontalSize;
      }
   }

   public int 
   VerticalSize {
      get {
         if (verticalSize == 0) {
            verticalSize = RAPI.Instance.GetDeviceCapabilities (DeviceCaps.VerticalSize);   // Holds physical screen height, in millimeters.
         }
         return verticalSize;
      }
   }

   public int 
   ResolutionWidth {
      get  {
         if (resolutionWidth == 0) {
            resolutionWidth = RAPI.Instance.GetDeviceCapabilities (DeviceCaps.HorizontalResolution);   // Holds the width, in pixels, of the physical screen.
         }
         return resolutionWidth;
      }
   }

   public int 
   ResolutionHeight {
      get {
         if (resolutionHeight == 0) {
            resolutionHeight = RAPI.Instance.GetDeviceCapabilities (DeviceCaps.VerticalResolution);   // Holds the height, in pixels, of the physical screen.
         }
         return resolutionHeight;
      }
   }

   public int 
   BitsPerPixed {
      get {
         if (bitsPerPixed == 0) {
            // Colour depth, for example 16 means 65536 colours.
            bitsPerPixed = RAPI.Instance.GetDeviceCapabilities (DeviceCaps.BitsPerPixel);   // Holds the number of bits per pixel of the display device.
         }
         return bitsPerPixed;
      }
   }

   private int horizontalSize;
   private int verticalSize;
   private int resolutionWidth;
   private int resolutionHeight;
   private int bitsPerPixed;

}  // class Screen

}  // namespace WindowsMobile
