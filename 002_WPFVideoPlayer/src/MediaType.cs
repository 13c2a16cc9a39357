/*
 * Distinguishes audio media from video media with two enum values.
 */
using DirectShowLib;

namespace WPF_VideoPlayer
{
    enum MediaType
        {
            Audio,
            Video
        }
}
