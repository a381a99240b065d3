/*
 * Handler signature for the ring event, taking sender and event data.
 */
namespace AxFaxmanJr
{

    public delegate void _FaxManJrEvents_RingEventHandler(object sender, _FaxManJrEvents_RingEvent e);
}
