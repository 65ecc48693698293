namespace IMActX8;

/// <summary>
/// Set of channel constants.
/// </summary>
public enum Channels
{
    /// <summary>
    /// The Red channel.
    /// </summary>
    Red = 4,

    /// <summary>
    /// The Green channel.
    /// </summary>
    Green = 2,

    /// <summary>
    /// The Blue channel.
    /// </summary>
    Blue = 1,

    /// <summary>
    /// All channels.
    /// </summary>
    All = 7,
}
