using System;
using System.Windows.Forms;

/// <summary>
/// Tweening animator
/// </summary>
public static class clsAnimator
{
    /// <summary>
    /// Runs a frame callback over time.
    /// </summary>
    /// <param name="interval">Timer interval. Determines the amount of animation steps (Frequency = totalDuration/interval).</param>
    /// <param name="frequency">Amount of animations step.</param>
    /// <param name="callback">Passes in the current frame and frequency.</param>
    public static void Animate(int interval, int frequency, Func<int, int, bool> callback)
    {
        //Timer instance - Runs in the UIThread.
        var animator = new Timer();
        // The interval is in milliseconds; the Windows Forms timer raises Tick on the UI thread,
        // so the callback can touch controls directly.
        animator.Interval = interval;
        var frame = 0;

        //Handle timer ticks - whilst frame < frequency, callback and increment frame.
        animator.Tick += (sender, e) =>
        {
            // The callback runs before the frame test, so it sees frames 0 through frequency
            // inclusive, frequency + 1 calls in all; returning false stops it early.
            if (!callback(frame, frequency) || frame >= frequency)
                animator.Stop();

            frame++;
        };

        animator.Start();
    }

    /// <summary>
    /// Runs a frame callback over time.
    /// </summary>
    /// <param name="duration">Duration of animation.</param>
    /// <param name="callback">Passes in the current frame and frequency.</param>
    public static void Animate(int duration, Func<int, int, bool> callback)
    {
        // The 25 ms floor keeps at least one step; 1000 ms gives 40 ticks of 25 ms, and any
        // remainder below 25 ms is dropped.
        if (duration < 25) duration = 25;
        Animate(25, duration / 25, callback);
    }
}
