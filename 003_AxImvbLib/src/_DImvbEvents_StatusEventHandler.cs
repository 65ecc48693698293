/*
 * Declares the handler signature for status events carrying a percentage value.
 */
namespace AxImvbLib
{
    public delegate void _DImvbEvents_StatusEventHandler(object sender, _DImvbEvents_StatusEvent e);
}
