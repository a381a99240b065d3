/*
 * Handler signature for the status event, taking sender and event data.
 */
namespace AxFaxmanJr
{

    public delegate void _FaxManJrEvents_StatusEventHandler(object sender, _FaxManJrEvents_StatusEvent e);
}
