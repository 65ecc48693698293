/*
 * Declares the handler signature for key-press events carrying the key-press argument object.
 */
namespace AxImvbLib
{
    public delegate void _DImvbEvents_KeyPressEventHandler(object sender, _DImvbEvents_KeyPressEvent e);
}
