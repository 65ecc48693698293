/*
 * Declares the handler signature for select events carrying rectangle corner coordinates.
 */
namespace AxImvbLib
{
    public delegate void _DImvbEvents_SelectEventHandler(object sender, _DImvbEvents_SelectEvent e);
}
