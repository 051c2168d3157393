/*
 * Lists device keys as a Protocol Buffers enum whose numbers are set explicitly and not in order.
 * Serialized messages carry these numbers, so changing one breaks reading data written with the
 * old value.
 */
using pb = global::Google.Protobuf;
using pbc = global::Google.Protobuf.Collections;
using pbr = global::Google.Protobuf.Reflection;
using scg = global::System.Collections.Generic;

namespace PelvaNor.Ubidium {

/// <summary>
///     Key
///     Taste
/// </summary>
public enum Key {
    /// <summary>
    /// Zero is kept for an unset key, since it is what a C# enum field holds before any assignment.
    /// </summary>
    [pbr::OriginalName("KEY_UNSPECIFIED")]
    Unspecified = 0,
    [pbr::OriginalName("KEY_OK")]
    Ok = 28,
    [pbr::OriginalName("KEY_BACK")]
    Back = 14,
    [pbr::OriginalName("KEY_UP")]
    Up = 103,
    [pbr::OriginalName("KEY_DOWN")]
    Down = 108,
    [pbr::OriginalName("KEY_LEFT")]
    Left = 105,
    [pbr::OriginalName("KEY_RIGHT")]
    Right = 106,
    [pbr::OriginalName("KEY_SCREEN_1")]
    Screen1 = 59,
    [pbr::OriginalName("KEY_SCREEN_2")]
    Screen2 = 60,
    [pbr::OriginalName("KEY_SCREEN_3")]
    Screen3 = 61,
    [pbr::OriginalName("KEY_SCREEN_4")]
    Screen4 = 62,
    [pbr::OriginalName("KEY_START")]
    Start = 88
}

}
