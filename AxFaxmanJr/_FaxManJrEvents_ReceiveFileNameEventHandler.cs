/*
 * Handler signature for the receive-file-name event, taking sender and event data.
 */
namespace AxFaxmanJr
{

    public delegate void _FaxManJrEvents_ReceiveFileNameEventHandler(object sender, _FaxManJrEvents_ReceiveFileNameEvent e);
}
