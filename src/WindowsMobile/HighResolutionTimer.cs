/*
 * Measures intervals with the Win32 performance counter. The constructor reads the counter
 * frequency once. Start and Stop each store a raw counter reading, and ElapsedTime divides their
 * difference by that frequency to give seconds.
 */
using System.Runtime.InteropServices;

namespace WindowsMobile
{
   public class HighResolutionTimer
   {
      private long start;
      private long stop;
      private long frequency;

      [DllImport("KERNEL32.dll", CharSet = CharSet.Auto)]
      private static extern bool QueryPerformanceCounter([In, Out] ref long performanceCount);
      
      [DllImport("KERNEL32.dll", CharSet = CharSet.Auto)]
      private static extern bool QueryPerformanceFrequency([In, Out] ref long frequency);

      public HighResolutionTimer()
      {
         QueryPerformanceFrequency(ref frequency);
      }

      public long StartTime
      {
         get { return start; }
      }

      public long StopTime
      {
         get { return stop; }
      }

      public long Frequency
      {
         get { return frequency; }
      }

      public long Now
      {
         get
         {
            long count = 0;
            QueryPerformanceCounter(ref count);
            return count;
         }
      }

      public float ElapsedTime
      {
         get
         {
            // Converts raw ticks to seconds: with start 1000, stop 4000 and frequency 1000, it
            // returns 3.0. Call Start and then Stop first; until Stop runs, stop is still 0.
            return (float)(stop - start) / frequency;
         }
      }

     
      public void Start()
      {
        
      
         QueryPerformanceCounter(ref start);
      }
      
      public void Stop()
      {
       
         QueryPerformanceCounter(ref stop);
      }
   }
}
