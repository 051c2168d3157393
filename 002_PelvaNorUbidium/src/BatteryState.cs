/*
 * Defines battery charge states as a Protocol Buffers enum, where each OriginalName tag holds the
 * schema name that Google.Protobuf reflection uses to map member names to numbers.
 */
using pb = global::Google.Protobuf;
using pbc = global::Google.Protobuf.Collections;
using pbr = global::Google.Protobuf.Reflection;
using scg = global::System.Collections.Generic;

namespace PelvaNor.Ubidium {

/// <summary>
///     BatteryState
///     Batterieladezustand
/// </summary>
public enum BatteryState {
    /// <summary>
    /// Zero is the value a C# enum field holds when nothing was assigned.
    /// </summary>
    [pbr::OriginalName("BATTERY_STATE_UNSPECIFIED")]
    Unspecified = 0,
    [pbr::OriginalName("BATTERY_STATE_DISCHARGING")]
    Discharging = 1,
    [pbr::OriginalName("BATTERY_STATE_CHARGING")]
    Charging = 2,
    [pbr::OriginalName("BATTERY_STATE_IDLE")]
    Idle = 3
}

}
