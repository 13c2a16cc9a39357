/*
 * Four playback states; default(PlayState) is Stopped (0), not Init (3).
 */
namespace WPF_VideoPlayer
{
    enum PlayState
    {
        Stopped,
        Paused,
        Running,
        Init
    }
}
