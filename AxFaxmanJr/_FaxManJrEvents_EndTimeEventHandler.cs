/*
 * Handler signature for the end-time event, taking sender and event data.
 */
namespace AxFaxmanJr
{

    public delegate void _FaxManJrEvents_EndTimeEventHandler(object sender, _FaxManJrEvents_EndTimeEvent e);
}
