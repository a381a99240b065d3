/*
 * Handler signature for the start-time event, taking sender and event data.
 */
namespace AxFaxmanJr
{

    public delegate void _FaxManJrEvents_StartTimeEventHandler(object sender, _FaxManJrEvents_StartTimeEvent e);
}
