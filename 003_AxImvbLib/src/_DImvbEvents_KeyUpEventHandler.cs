/*
 * Declares the handler signature for key-up events carrying the key-up argument object.
 */
namespace AxImvbLib
{
    public delegate void _DImvbEvents_KeyUpEventHandler(object sender, _DImvbEvents_KeyUpEvent e);
}
