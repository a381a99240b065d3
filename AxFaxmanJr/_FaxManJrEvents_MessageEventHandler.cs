/*
 * Handler signature for the message event, taking sender and event data.
 */
namespace AxFaxmanJr
{

    public delegate void _FaxManJrEvents_MessageEventHandler(object sender, _FaxManJrEvents_MessageEvent e);
}
