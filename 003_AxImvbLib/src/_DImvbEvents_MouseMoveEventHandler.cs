/*
 * Declares the handler signature for mouse-move events carrying button, shift and position.
 */
namespace AxImvbLib
{
    public delegate void _DImvbEvents_MouseMoveEventHandler(object sender, _DImvbEvents_MouseMoveEvent e);
}
